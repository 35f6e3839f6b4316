' Checks and repairs billing data during a reindex pass. It covers insurance rows, duplicate
' active primary policies, transactions whose claim row is gone, and patient note, referring and
' status fields. Most routines read a filtered view through DM, report problems through tr, write
' fixes back as plain SQL, and advance the FrReindex progress bar passed in as lo. The CLAIMS and
' PATIENT2 writers send one UPDATE per modified row, either batched or one at a time.
' FixDeletedClaims rebuilds missing claims from their transactions and then asks DM to recompute
' each claim's flags and balances.
Imports MySql.Data.MySqlClient
Imports System.io.Compression
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.ServiceModel
Imports ClosedXML.Excel
Imports ExtAPI

Partial Public Class DataStructure

    Implements IDisposable

    ''' <summary>
    ''' Reports every insurance whose modifier or Medicare link is negative; the Medicare message
    ''' appears only when BILLTYPE is ELECTRONIC. lo must be an FrReindex, since the cast to it
    ''' throws otherwise.
    ''' </summary>
    Private Function CheckTable_INSUR(ByVal lo As Object) As Boolean
        Dim tbl = Main.DM.GetData("select CODE,NAME,IDMODIF,IDMEDICARE,BILLTYPE,ABCD11BLNK,IS11BLANK from INSUR where (IDMODIF<0 or IDMEDICARE<0)")
        For i = 0 To tbl.Count - 1
            Dim r = tbl(i)
            Dim s = CType(r("CODE"), String).Trim + ", " + CType(r("NAME"), String).Trim
            If CType(r("IDMODIF"), Integer) < 0 Then
                tr("Check Modifiers for insurance " + s)
            End If
            ' The assignment changes only the in-memory row. The stored copy is changed by the
            ' single UPDATE after the loop, which uses the same WHERE clause and so reaches the
            ' same insurers.
            If Box11Branches And Not IsBox11New Then
                r("ABCD11BLNK") = CType(r("IS11BLANK"), Boolean)
            End If
            If CType(r("BILLTYPE"), String).Trim.ToUpper = "ELECTRONIC" Then
                If CType(r("IDMEDICARE"), Integer) < 0 Then
                    tr("Check Medicare for insurance " + s)
                End If
            End If
            ' Progress is reported as i + 1 of Count, so the bar reaches 100% on the last row.
            CType(lo, FrReindex).ProgBarRefresh(i + 1, tbl.Count)
        Next
        If Box11Branches And Not IsBox11New Then
            DM.Execute("update INSUR set ABCD11BLNK=IS11BLANK where (IDMODIF<0 or IDMEDICARE<0)")
        End If
        ' Both flags are cleared after a run, so the ABCD11BLNK copy happens at most once until
        ' other code sets Box11Branches again.
        IsBox11New = False
        Box11Branches = False
        tbl.Table.Clear()
        tbl.Dispose()
        tbl = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Finds patients with more than one active PRIMARY policy and sets ISACTIVE = 0 on the ID the
    ''' grouped query returns. That is one row per patient per call: a patient with three active
    ''' primaries still has two afterwards. On EssJ or Dev builds it then rebuilds the
    ''' ReIndexInsurDetails procedure and runs it. Always returns True.
    ''' </summary>
    Public Function CheckTable_INSURDETAILS_DBPROC3(ByVal lo As Object) As Boolean
        Dim views As DataView = DM.GetData("SELECT ID FROM INSURDETAILS WHERE Trim(UPPER(INSTYPE)) = 'PRIMARY' And ISACTIVE GROUP BY idpatient HAVING count(IDPATIENT) > 1")
        If views IsNot Nothing AndAlso views.Count > 0 Then
            For Each rowview As DataRowView In views
                DM.Execute("UPDATE INSURDETAILS SET ISACTIVE = 0 WHERE ID = " & rowview("ID").ToString)
            Next
        End If
        views = Nothing
        If Main.IsEssj Or Main.IsDev Then
            ' The procedure is dropped before the script recreates it, so the CREATE does not fail
            ' when a copy already exists.
            DM.Execute("DROP PROCEDURE IF EXISTS " & DbName & ".ReIndexInsurDetails;")
            Dim SqlStr As String = ReadRMFile("InsurDetails.sql")
            ' The script qualifies objects with the placeholder prefix DBNAME.; it is replaced
            ' with the current database name before execution.
            SqlStr = SqlStr.Replace("DBNAME.", DbName + ".")
            DM.Execute(SqlStr)
            DM.ExecuteProc(DbName + ".ReIndexInsurDetails")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes the four insurance links of each Modified claim row as UPDATE statements, sending
    ''' them in batches of up to 200. Rows in any other state add an empty string to the batch. An
    ''' empty array sends nothing.
    ''' </summary>
    Private Sub UpdateClaimTable(rwClaims() As DataRow, lo As Object)
        Dim cur As Integer = 0   'текущий элемент в батче
        Dim curElement As Integer = 0   'текущий элемент во всем массиве
        Dim batchCurNumb As Integer = 0   'номер текущего батча
        Dim sqlStr As New StringBuilder
        Dim batchSize As Integer = 200    'размер батча
        ' With 450 rows, 450 / 200 = 2.25, and Ceiling gives 3 batches: 200, 200 and 50.
        Dim totalBatchCount As Integer = Math.Ceiling(rwClaims.Length / batchSize)
        ' cur is reset to 0 after every flush, so the batchSize test never ends the loop early;
        ' the loop stops only when curElement reaches the array length.
        Do While cur < batchSize AndAlso curElement < rwClaims.Length    'пройдемся по всем строкам
            Dim r = rwClaims(curElement)
            Dim s As String = ""
            If r.RowState = DataRowState.Modified Then
                s = "UPDATE CLAIMS SET IDINSURDET = " & CType(r("IDINSURDET"), Integer) & ", IDINSURPRI = " & CType(r("IDINSURPRI"), Integer) &
                    ", IDINSURSEC = " & CType(r("IDINSURSEC"), Integer) & ", IDINSUR = " & CType(r("IDINSUR"), Integer) & " WHERE ID = " & CType(r("ID"), Integer) & "; "
            End If
            sqlStr.Append(s)
            cur += 1
            curElement += 1
            ' A flush happens either when the batch is full or on the last row, so a partial final
            ' batch is still executed.
            If cur = batchSize OrElse curElement = rwClaims.Length Then
                batchCurNumb += 1
                Main.DM.Execute(sqlStr.ToString)
                cur = 0
                sqlStr = New StringBuilder
            End If
            CType(lo, FrReindex).ProgBarRefresh(batchCurNumb, totalBatchCount)
        Loop
    End Sub

    ''' <summary>
    ''' Sends one UPDATE per Modified patient row for BALANCE, ISNOTE and IDPHYSREF; other rows are
    ''' skipped. lo may be Nothing, in which case no progress is shown.
    ''' </summary>
    Private Sub UpdatePatient2Table(rwPatients() As DataRow, lo As Object)
        Dim kol As Integer = 0
        Dim total As Integer = rwPatients.Length
        Do While kol < rwPatients.Length
            Dim r = rwPatients(kol)
            Dim s As String = ""
            If r.RowState = DataRowState.Modified Then
                s = "UPDATE PATIENT2 SET BALANCE = " & CType(r("BALANCE"), Decimal) & ", ISNOTE = " & CType(r("ISNOTE"), Integer) & ", IDPHYSREF = " & CType(r("IDPHYSREF"), Integer) &
                    " WHERE ID = " & CType(r("ID"), Integer).ToString & "; "
                Main.DM.Execute(s)
            End If
            ' Progress is reported before kol is incremented, so the last value passed is total −
            ' 1 of total.
            If lo IsNot Nothing Then CType(lo, FrReindex).ProgBarRefresh(kol, total)
            kol += 1
        Loop
    End Sub

    ''' <summary>
    ''' Uses the same batching and flush rules as UpdateClaimTable, with a batch size of 200. lo may
    ''' be Nothing.
    ''' </summary>
    Private Sub UpdatePatient1Table(rwPatients() As DataRow, lo As Object)
        Dim cur As Integer = 0   'текущий элемент в батче
        Dim curElement As Integer = 0   'текущий элемент во всем массиве
        Dim batchCurNumb As Integer = 0   'номер текущего батча
        Dim sqlStr As New StringBuilder
        Dim batchSize As Integer = 200    'размер батча
        Dim totalBatchCount As Integer = rwPatients.Length / batchSize
        Do While cur < batchSize AndAlso curElement < rwPatients.Length    'пройдемся по всем строкам
            Dim r = rwPatients(curElement)
            Dim s As String = ""
            If r.RowState = DataRowState.Modified Then
            End If
            sqlStr.Append(s)
            cur += 1
            curElement += 1
            If cur = batchSize OrElse curElement = rwPatients.Length Then
                batchCurNumb += 1
                Main.DM.Execute(sqlStr.ToString)
                cur = 0
                sqlStr = New StringBuilder
            End If
            If lo IsNot Nothing Then CType(lo, FrReindex).ProgBarRefresh(batchCurNumb, totalBatchCount)
        Loop
    End Sub

    ''' <summary>
    ''' Recreates CLAIMS rows for transactions whose IDCLAIMS has no matching claim. It groups those
    ''' transactions by claim and patient, inserts one claim per group that reuses the old claim ID,
    ''' then recalculates flags and balances for each inserted claim. It finishes with a
    ''' confirmation message box.
    ''' </summary>
    Public Sub FixDeletedClaims()
        Dim ds As New DataSet
        Dim dtTransact As New DataTable
        Dim dtTransactGroupByClaims As New DataTable
        Dim dtClaims As New DataTable
        Dim da As New MySqlDataAdapter
        ' The ID < 0 filter loads the CLAIMS schema together with any rows that have negative IDs.
        ' Only rows added later are sent by the insert command.
        DM.createSelectCommand(da, "CLAIMS", "ID < 0", "")
        da.Fill(dtClaims)
        dtClaims.TableName = "CLAIMS"
        Dim myPK(1) As DataColumn
        For Each c As DataColumn In dtClaims.Columns
            If c.ColumnName.Trim.ToUpper.Equals("ID") Then
                myPK(0) = c
                Exit For
            End If
        Next
        dtClaims.PrimaryKey = myPK
        DM.createInsertCommand(da, dtClaims, "CLAIMS")
        da.UpdateBatchSize = 200
        ds.Tables.Add(dtClaims)

        Dim da2 As New MySqlDataAdapter
        ' Loads every orphaned transaction; these rows are the input for both the grouping step
        ' and the per-claim diagnosis and charge loop.
        DM.createSelectCommand(da2, "TRANSACT", "IDCLAIMS not IN (SELECT ID FROM CLAIMS)", "")
        da2.Fill(dtTransact)
        dtTransact.TableName = "TRANSACT"
        Dim myPK2(1) As DataColumn
        For Each c As DataColumn In dtTransact.Columns
            If c.ColumnName.Trim.ToUpper.Equals("ID") Then
                myPK2(0) = c
                Exit For
            End If
        Next
        dtTransact.PrimaryKey = myPK2
        DM.createInsertCommand(da2, dtTransact, "dtTransact")
        da2.UpdateBatchSize = 200
        ds.Tables.Add(dtTransact)

        Dim myHelperEX As New DataSetHelper(ds)
        ' Each group row carries IDCLAIMS, IDPATIENT, the transaction count and the earliest
        ' SERVFROM. The earliest date later becomes the claim's FILEDATE, DOS and DATEPROC.
        myHelperEX.CreateGroupByTable("dtTransactGroupByClaims", ds.Tables("TRANSACT"), "IDCLAIMS, IDPATIENT, COUNT(id) TRANSACT_PER_CLAIMS_COUNT, MIN(SERVFROM) MIN_SERVFROM")
        myHelperEX.InsertGroupByInto(ds.Tables("dtTransactGroupByClaims"), ds.Tables("TRANSACT"), "IDCLAIMS, IDPATIENT, COUNT(id) TRANSACT_PER_CLAIMS_COUNT, MIN(SERVFROM) MIN_SERVFROM", "", "IDCLAIMS, IDPATIENT")
        dtTransactGroupByClaims = ds.Tables("dtTransactGroupByClaims")
        ' The two lists are filled together, so the same index in each gives a claim and its
        ' patient for the recalculation loop.
        Dim idClaimsAdded As ArrayList = New ArrayList
        Dim idPatientAdded As ArrayList = New ArrayList
        For Each dr As DataRow In dtTransactGroupByClaims.Rows
            idClaimsAdded.Add(CType(dr("IDCLAIMS"), Integer))
            idPatientAdded.Add(CType(dr("IDPATIENT"), Integer))
            Dim Claims As DataRow = dtClaims.NewRow
            Claims("ID") = dr("IDCLAIMS")
            Claims("IDPATIENT") = dr("IDPATIENT")
            Claims("FILEDATE") = dr("MIN_SERVFROM")
            Claims("DOS") = dr("MIN_SERVFROM")
            Claims("DATEPROC") = dr("MIN_SERVFROM")
            ' Most remaining columns are filled with fixed defaults, so the inserted row has no
            ' NULLs in those columns.
            Claims("IDRENDPROV") = 88770
            Claims("IDFACILITY") = 88770
            Claims("ANESFROM") = ":"
            Claims("ANESTO") = ":"
            Claims("CHARGES1") = 0
            Claims("CHARGES2") = 0
            Claims("CURRILLNES") = New Date(1899, 12, 30)
            Claims("FIRSTDATE") = New Date(1899, 12, 30)
            Claims("HOSPFROM") = New Date(1899, 12, 30)
            Claims("HOSPTO") = New Date(1899, 12, 30)
            Claims("HOSPTO") = New Date(1899, 12, 30)
            Claims("IDCLACON") = 0
            Claims("IDSTATE") = 0
            Claims("LASTSEEN") = New Date(1899, 12, 30)
            Claims("LOCALUSE2") = ""
            Claims("MEDCODE") = ""
            Claims("MININUNITS") = 0
            Claims("MINUTCHARG") = 0
            Claims("ORIGREF") = ""
            Claims("OUTSIDELAB") = 0
            Claims("UNFROM") = New Date(1899, 12, 30)
            Claims("UNTO") = New Date(1899, 12, 30)
            Claims("STATSHOW") = 0
            Claims("LOCDATE") = New Date(1899, 12, 30)
            Claims("TOTMINUTES") = 0
            Claims("ISUB04") = 0
            Claims("IDBILLTYPE") = 0
            Claims("IDADMHR") = 0
            Claims("IDADMTYPE") = 0
            Claims("ACUTEMAN") = New Date(1899, 12, 30)
            Claims("ISTERBILL") = 0
            Claims("ISINDBILL") = 0
            Claims("ISTERPAID") = 0
            Claims("ISTERADJ") = 0
            Claims("ISPATRESP") = 0
            Claims("ISRENASPRO") = 1
            Claims("IDINSUR") = 0
            Claims("NOTBILLPAT") = 0
            Claims("IDSVPROV") = 0
            Claims("CONDINDEX") = 0
            Claims("BOX10D") = ""
            Claims("BOX19") = ""
            Claims("ISXRAYS") = 0
            Claims("CLAIMSN") = 0
            Claims("CLAIMSNTXT") = ""
            Claims("REMARKS") = ""
            Claims("IDADMSRC") = 0
            Claims("IDPATSTAT") = 0
            Claims("IDINSURDET") = 0
            Claims("IDINSURPRI") = 0
            Claims("IDINSURSEC") = 0
            Claims("IDINSURTER") = 0
            Claims("EPROCESSED") = 0
            Claims("PAID") = 0
            Claims("PROCESSED") = 0
            Claims("ISPRIBILL") = 0
            Claims("ISSECBILL") = 0
            Claims("ISPATBILL") = 0
            Claims("ISLAWBILL") = 0
            Claims("ISPRIPAID") = 0
            Claims("ISSECPAID") = 0
            Claims("ISPATPAID") = 0
            Claims("ISLAWPAID") = 0
            Claims("ISPRIADJ") = 0
            Claims("ISSECADJ") = 0
            Claims("ISPATREASS") = 0
            Claims("ISPAYNREC") = 0
            Claims("ISNOTBILL") = 0
            Claims("ISPAYNREC") = 0
            Claims("ISINDPAID") = 0
            Claims("ISINDADJ") = 0
            Claims("IDPRIORAUT") = 0
            Claims("IDORDPROV") = 0
            Claims("IDREFPROV") = 0
            ' The view narrows the orphaned transactions to those of the current claim and patient
            ' group.
            Dim dvItems As New DataView(dtTransact, "IDCLAIMS = " & CType(dr("IDCLAIMS"), Integer).ToString & " AND IDPATIENT = " & CType(dr("IDPATIENT"), Integer).ToString, "", DataViewRowState.CurrentRows)
            Dim currentTotalCharg As Decimal = 0.0
            For Each Item As DataRowView In dvItems
                ' Each positive diagnosis overwrites the previous one, so the last transaction in
                ' view order with a positive value decides each slot.
                If CType(Item("IDDIAGNOS"), Integer) > 0 Then
                    Claims("IDDIAGNOS1") = Item("IDDIAGNOS")
                End If
                If CType(Item("IDDIAGNOS2"), Integer) > 0 Then
                    Claims("IDDIAGNOS2") = Item("IDDIAGNOS2")
                End If
                If CType(Item("IDDIAGNOS3"), Integer) > 0 Then
                    Claims("IDDIAGNOS3") = Item("IDDIAGNOS3")
                End If
                If CType(Item("IDDIAGNOS4"), Integer) > 0 Then
                    Claims("IDDIAGNOS4") = Item("IDDIAGNOS4")
                End If
                If CType(Item("IDDIAGNOS5"), Integer) > 0 Then
                    Claims("IDDIAGNOS5") = Item("IDDIAGNOS5")
                End If
                If CType(Item("IDDIAGNOS6"), Integer) > 0 Then
                    Claims("IDDIAGNOS6") = Item("IDDIAGNOS6")
                End If
                ' TOTALCHARG is the sum of UNITSCHARG × UNITSDAYS; for example, items of 50 × 2
                ' and 30 × 1 give 130.
                currentTotalCharg = currentTotalCharg + CType(Item("UNITSCHARG"), Decimal) * CType(Item("UNITSDAYS"), Decimal)
            Next

            ' Slots that no transaction filled are still DBNull here and are set to 0.
            If Claims("IDDIAGNOS1") Is DBNull.Value Then
                Claims("IDDIAGNOS1") = 0
            End If
            If Claims("IDDIAGNOS2") Is DBNull.Value Then
                Claims("IDDIAGNOS2") = 0
            End If
            If Claims("IDDIAGNOS3") Is DBNull.Value Then
                Claims("IDDIAGNOS3") = 0
            End If
            If Claims("IDDIAGNOS4") Is DBNull.Value Then
                Claims("IDDIAGNOS4") = 0
            End If
            If Claims("IDDIAGNOS5") Is DBNull.Value Then
                Claims("IDDIAGNOS5") = 0
            End If
            If Claims("IDDIAGNOS6") Is DBNull.Value Then
                Claims("IDDIAGNOS6") = 0
            End If

            Claims("TOTALCHARG") = currentTotalCharg
            dtClaims.Rows.Add(Claims)
        Next
        ' The adapter inserts all added claim rows in batches of 200. This must happen before the
        ' loop below, whose DM calls work on stored claims.
        da.Update(ds.Tables("CLAIMS"))

        For i1 As Integer = 0 To idClaimsAdded.Count - 1
            Dim idclaim As Integer = CType(idClaimsAdded(i1), Integer)
            Dim idpatient As Integer = CType(idPatientAdded(i1), Integer)
            DM.CalcClaimPaynAdjFlags(idclaim)
            DM.UpdateClaimBalances(idclaim, idpatient)
            ' ISNOTBILL becomes true only when none of the six bill flags is set.
            DM.Execute("Update Claims set ISNOTBILL = (NOT ISPRIBILL and NOT ISSECBILL and NOT ISTERBILL and NOT ISINDBILL and NOT ISPATBILL and NOT ISLAWBILL) where ID = " + idclaim.ToString)
        Next
        MessageBox.Show("Operation Completed Successfully")
    End Sub

    ''' <summary>
    ''' In a full check, balances are recalculated first; a failure there returns False at once. The
    ''' routine then rebuilds ISNOTE and goes through patients with missing or negative provider,
    ''' referring, employment or marital links. Depending on IsNeedFillEmptyReferring, a bad
    ''' referring link is either replaced with a default or reported.
    ''' </summary>
    Private Function CheckTable_PATIENT2(ByVal lo As Object) As Boolean
        If IsFullCheckData Then
            IsNeedMoveDataPatients = True
            If Not DM.UpdatePatientsBalances(lo) Then Return False
        End If

        ' Every ISNOTE is cleared first, so the query below matches all patients and only those
        ' with a non-blank note get 1 again.
        DM.Execute("update PATIENT2 set ISNOTE=0")

        Dim tbl2 = DM.GetData("SELECT DISTINCT IDPATIENT FROM PATNOTES WHERE LENGTH(TRIM(NOTE)) > 0 AND  IDPATIENT IN ( SELECT ID FROM PATIENT2 WHERE ISNOTE = 0 )")
        If tbl2 IsNot Nothing AndAlso tbl2.Count > 0 Then
            For i1 As Integer = 0 To tbl2.Count - 1
                DM.Execute("update patient2 set isnote = 1 where id = " + tbl2(i1)(0).ToString)
            Next
        End If

        Dim tbl = DM.GetData("select PATIENT2.ID,PAN,IDPHYSPROV,IDPHYSREF,IDEMPLSTAT,IDMARITAL,PATIENT1.FIRSTNAME,PATIENT1.LASTNAME from PATIENT2,PATIENT1 where (IDPHYSPROV<=0 or IDPHYSREF<=0 or IDEMPLSTAT<0 or IDMARITAL<0) and PATIENT2.ID=PATIENT1.ID")
        Dim refDefault As Integer = 0
        If IsNeedFillEmptyReferring Then
            ' The default referring provider is the first PHYS row with PROVREF, ordered by CODE.
            ' With none, refDefault stays 0 and no referring fix is made.
            Dim refRow = DM.GetFirstRow("PHYS where PROVREF order by CODE")
            If refRow IsNot Nothing Then
                refDefault = CInt(refRow("ID"))
            Else
                refDefault = 0
            End If
        End If
        For i = 0 To tbl.Count - 1
            Dim r = tbl(i)
            Dim s = CType(r("LASTNAME"), String).Trim + ", " + CType(r("FIRSTNAME"), String).Trim + " PAN:" + CType(r("PAN"), String).Trim
            If CType(r("IDEMPLSTAT"), Integer) < 0 Then
                tr("Check Employment Status for patient " + s)
            End If
            If CType(r("IDPHYSPROV"), Integer) < 0 Then
                tr("Check Provider for patient: " + s)
            End If
            ' When filling is on, both 0 and negative IDPHYSREF are replaced and logged. When it
            ' is off, only negative values are reported, and nothing is changed.
            If IsNeedFillEmptyReferring Then
                If CType(r("IDPHYSREF"), Integer) <= 0 AndAlso refDefault > 0 Then
                    Main.DM.Execute("update PATIENT2 set IDPHYSREF=" + refDefault.ToString + " where ID=" + CType(r("ID"), Integer).ToString)
                    tr("Fixed Invalid Referring for patient: " + Main.DM.Patient.GetFullName(r))
                End If
            Else
                If CType(r("IDPHYSREF"), Integer) < 0 Then
                    tr("Check Referring for patient: " + s)
                End If
            End If
            If CType(r("IDMARITAL"), Integer) < 0 Then
                tr("Check Marital Status for patient: " + s)
            End If
            ' As in CheckTable_INSUR, lo must be an FrReindex.
            CType(lo, FrReindex).ProgBarRefresh(i + 1, tbl.Count)
        Next
        tbl.Table.Clear()
        tbl.Dispose()
        tbl = Nothing
        Return True
    End Function

End Class
