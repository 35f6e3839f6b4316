' Runs per-table data repairs during a reindex. A dispatcher maps a trimmed, upper-cased table
' name either to a check routine or to direct SQL through Main.DM, with new keys drawn from
' Main.PK. Several routines merge or renumber rows and then repoint the referencing columns in
' other tables, so links survive the rewrite. Routines that report progress cast lo to FrReindex,
' so callers must pass that form for those tables. Only the SERVTP, STATES and PAYTYPE helpers
' catch errors and log them through ReindexLog or Main.tr; the other routines shown let exceptions
' reach the caller.
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports System.Data.SqlClient

Partial Public Class DataStructure
    Implements IDisposable

    ''' <summary>
    ''' The name is trimmed and upper-cased first, so " claims " dispatches like "CLAIMS". Unknown
    ''' names, and listed names with an empty branch, return True without doing any work. Branches
    ''' that only run SQL leave res at True.
    ''' </summary>
    Private Function _CheckFieldsDataOneTable(ByVal TableName As String, ByVal lo As Object) As Boolean
        Dim res As Boolean = True
        TableName = TableName.Trim.ToUpper

        Select Case TableName
            Case "AMBTRANSADDR"
                res = CheckTable_AMBTRANSADDR(lo)
            Case "ADMTYPES"
                res = UpdateAdmissionTypes(lo)
            Case "BILLTYPES"
                res = CheckTable_BILLTYPES(lo)
            Case "CLAIMS"
                res = CheckTable_CLAIMS(lo)
            Case "CLAIMSAMBULANCE"
                res = CheckTable_CLAIMAMBULANCE(lo)
            Case "COPAY"
                res = CheckTable_CoPay(lo)
            Case "DIAGNOS"
                ' The three DIAGNOS steps run in this order, and only the result of the last one
                ' is returned.
                CheckTable_DIAGNOS()
                FixDuplicateDiagnosCodesICD10()
                res = CheckTable_DIAGNOS_NEW(lo)
            Case "DIAGGRPITEMS"
                Main.DM.Execute("SELECT * FROM DIAGGRPITEMS WHERE IDDIAGNOSE NOT IN (SELECT ID FROM DIAGNOS)")
            Case "ICD10GEM"
                res = CheckTable_ICD10GEM()
            Case "INSUR"
                res = CheckTable_INSUR(lo)
            Case "INSURDETAILS"
                res = CheckTable_INSURDETAILS_DBPROC3(lo)
            Case "MEDICARE"
                res = CheckDataMedicareInsur()
            Case "MODIFIER"
                res = CheckDataModifiers(lo)
            Case "PARIDS"
            Case "PARTEXT"
                ' LENGTH(TRIM(NULL)) is NULL in MySQL, so rows whose BLTEXT is NULL are kept and
                ' only empty or all-blank texts are deleted.
                Main.DM.Execute("DELETE FROM PARTEXT WHERE LENGTH(TRIM(BLTEXT))=0")
            Case "PATDEF"
            Case "PATEXT"
                Main.DM.Execute("delete from PATEXT where length(TRIM(NOTE))=0")
            Case "PATNOTES"
                ' PATNOTES is filled from PATEXT, so when PATEXT does not exist there is nothing
                ' to move and the branch reports success at once.
                If Not CheckIfTableExists("PATEXT", False) Then
                    Return True
                End If
                ' For each patient id in PATEXT, the note text is saved into that patient's
                ' PATNOTES row before the PATEXT rows are deleted. If the save throws, the source
                ' text is still there, and a run that completes leaves nothing for the next run to
                ' migrate.
                Dim dv As DataView = Main.DM.GetData("SELECT DISTINCT ID FROM PATEXT")
                For i As Integer = 0 To dv.Count - 1
                    Dim Id As Int32 = 0
                    Dim Note As String = Main.DM.PatExt.GetPatientNotes(CInt(dv(i)(0)))
                    Dim r As DataRow = Main.DM.PatNotes.GetRowByForeignId("IDPATIENT", CInt(dv(i)(0)))
                    If r Is Nothing Then
                        r = Main.DM.PatNotes.GetNewRow()
                        ' Id is 0 for a newly created row and the existing row's ID otherwise, and
                        ' SaveRowById receives it as is.
                        Id = 0
                    Else
                        Id = r("ID")
                    End If
                    r("IDPATIENT") = CInt(dv(i)(0))
                    r("NOTE") = Note
                    ' DATE is reset to the current time even when an existing PATNOTES row is
                    ' overwritten.
                    r("DATE") = Now
                    Main.DM.PatNotes.SaveRowById(r, Id)
                    Main.DM.Execute("DELETE FROM PATEXT WHERE ID = " + dv(i)(0).ToString)
                Next
                Return True
            Case "PATIENT1"
                res = CheckTable_PATIENT1(lo)
            Case "PATIENT2"
                res = CheckTable_PATIENT2(lo)
            Case "PATINS"
                ' Only insurance rows named exactly 'Self' are removed.
                Main.DM.Execute("DELETE FROM " + TableName + " WHERE NAME='Self'")
            Case "PAYNADJ"
                FixPaynAdjInsurDet()
                res = CheckTable_PAYNADJ_NEW(lo)
            Case "PAYNADJDETAILS"
                res = CheckTable_PAYNADJDETAILS(lo)
            Case "PHYS"
                res = CheckTable_Phys(lo)
            Case "PRIORAUT"
                res = CheckTable_PRIORAUT(lo)
            Case "PROCCODE"
                CheckTable_PROCCODE_ANESTHESIA()
                res = CheckTable_PROCCODE(lo)
            Case "PROCGRPITEMS"
                Main.DM.Execute("SELECT * FROM PROCGRPITEMS WHERE IDPROCCODE NOT IN (SELECT ID FROM PROCCODE)")
            Case "PROVNPI"
                res = CheckTable_PROVNPI()
            Case "REPSET"
                ' ISNULL with one argument is MySQL's NULL test, so only rows with no TYPE receive
                ' '1500FORM'.
                Main.DM.Execute("update " + TableName + " set TYPE = '1500FORM' where ISNULL(TYPE)")
            Case "SERVTP"
            Case "SYSINFO"
                ' The audit-trail retention is forced to 30 days on every run.
                Main.DM.Execute("UPDATE SYSINFO SET AUDTRLDAYS = 30")
                ' IDs below 1000 shift up by 1000; for example, 5 becomes 1005, which a later run
                ' no longer matches.
                Main.DM.Execute("UPDATE SYSINFO SET ID = ID + 1000 WHERE ID < 1000")
                ' A blank archive path gets the Backup folder under Main.ExePath; paths that are
                ' already set are left alone.
                Main.DM.Execute("UPDATE SYSINFO SET ARCPATH = '" + Main.ExePath + "Backup\' WHERE TRIM(ARCPATH) = ''")
                Main.DM.Execute("UPDATE SYSINFO SET ARCPATH = 'c:\FenveVo\Backup\' where ARCPATH like '%IXREVAN%';")
                Return True
            Case "TRANSACT"
                res = CheckTable_TRANSACT(lo)
            Case "USERS"
                res = CheckTable_USERS(lo)
            Case "STATES"
                res = CheckTable_STATES()
            Case Else
                Return True
        End Select

        Return res
    End Function

    ''' <summary>
    ''' SERVTP is normalized in steps. First, code 'H_' is rewritten to 'H'. Next, rows are
    ''' deduplicated by trimmed upper-case name and then by code, keeping the highest ID in each
    ''' group. Finally, each default row is inserted or updated by code. For example, ID 10 'Lab'
    ''' and ID 12 ' lab ' share the name group LAB, so ID 10 is deleted.
    ''' </summary>
    Private Function CheckTable_SERVTP_DefaultData(ByVal dsDefaultData As DataSet) As Boolean
        Try
            Dim i As Integer

            Main.DM.Execute("update SERVTP set CODE = 'H' where upper(trim(CODE)) = 'H_'")
            ' The extra SELECT * FROM (...) X materializes the subquery, because MySQL refuses a
            ' DELETE whose subquery reads the same table directly.
            Main.DM.Execute("DELETE FROM SERVTP WHERE ID NOT IN (SELECT * FROM (SELECT MAX(N.ID) FROM SERVTP N GROUP BY UPPER(TRIM(IFNULL(N.NAME,'')))) X)")
            ' The second pass leaves at most one row per code, so the UPDATE below, which matches
            ' by code, changes a single row.
            Main.DM.Execute("DELETE FROM SERVTP WHERE ID NOT IN (SELECT * FROM (SELECT MAX(N.ID) FROM SERVTP N GROUP BY UPPER(TRIM(IFNULL(N.CODE,'')))) X)")

            For i = 0 To dsDefaultData.Tables(0).Rows.Count - 1
                ' Single quotes are doubled because the values are placed inside SQL string
                ' literals.
                Dim code As String = dsDefaultData.Tables(0).Rows(i)("CODE").ToString.Trim.Replace("'", "''")
                Dim name As String = dsDefaultData.Tables(0).Rows(i)("NAME").ToString.Trim.Replace("'", "''")

                ' Matching is trimmed and case-insensitive. A missing code is inserted under a new
                ' key; an existing one has its name overwritten and its code respelled as in the
                ' default data.
                If Main.DM.GetDataFieldInt("SELECT COUNT(*) FROM SERVTP WHERE UPPER(TRIM(IFNULL(CODE,''))) = '" + code.ToUpper + "'") = 0 Then
                    Main.DM.Execute("INSERT INTO SERVTP (ID, CODE, NAME) VALUES (" + Main.PK.GetNewId.ToString + ", '" + code + "', '" + name + "')")
                Else
                    Main.DM.Execute("UPDATE SERVTP SET CODE = '" + code + "', NAME = '" + name + "' WHERE UPPER(TRIM(IFNULL(CODE,''))) = '" + code.ToUpper + "'")
                End If
            Next

            Return True
        Catch ex As Exception
            ' Any failure ends the loop, keeps the rows already written and returns False.
            ReindexLog("SERVTP direct default-data check failed: " + ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Wraps the name in backticks and doubles any embedded backtick, so my`tab becomes `my``tab`.
    ''' </summary>
    Private Function QuoteMySqlName(ByVal value As String) As String
        Return "`" + value.Replace("`", "``") + "`"
    End Function

    ''' <summary>
    ''' Returns the trimmed NAME of the first default row whose code matches after trimming and
    ''' ignoring case. It returns "" when there is no dataset, no table or no match, and callers
    ''' treat "" as having no preferred name.
    ''' </summary>
    Private Function GetDefaultStateName(ByVal dsDefaultStates As DataSet, ByVal code As String) As String
        If dsDefaultStates Is Nothing OrElse dsDefaultStates.Tables.Count = 0 Then
            Return ""
        End If

        For i As Integer = 0 To dsDefaultStates.Tables(0).Rows.Count - 1
            If dsDefaultStates.Tables(0).Rows(i)("CODE").ToString.Trim.ToUpper = code.Trim.ToUpper Then
                Return dsDefaultStates.Tables(0).Rows(i)("NAME").ToString.Trim
            End If
        Next

        Return ""
    End Function

    ''' <summary>
    ''' Finds integer columns in the current schema whose names contain IDSTATE, then repoints oldId
    ''' to keepId in every such table except STATES. It must run before the old STATES row is
    ''' deleted, so no reference is left to a missing ID.
    ''' </summary>
    Private Sub UpdateDuplicateStateReferences(ByVal oldId As Integer, ByVal keepId As Integer)
        Dim dv As DataView = Main.DM.GetData("SELECT TABLE_NAME, COLUMN_NAME FROM information_schema.columns WHERE table_schema = DATABASE() AND UPPER(COLUMN_NAME) LIKE '%IDSTATE%' AND DATA_TYPE IN ('tinyint','smallint','mediumint','int','integer','bigint')", True)
        If dv Is Nothing Then
            Exit Sub
        End If

        For i As Integer = 0 To dv.Count - 1
            Dim table As String = dv(i)("TABLE_NAME").ToString.Trim
            Dim column As String = dv(i)("COLUMN_NAME").ToString.Trim

            If table.Trim.ToUpper = "STATES" Then
                Continue For
            End If

            Main.DM.Execute("UPDATE " + QuoteMySqlName(table) + " SET " + QuoteMySqlName(column) + " = " + keepId.ToString + " WHERE " + QuoteMySqlName(column) + " = " + oldId.ToString)
        Next
    End Sub

    ''' <summary>
    ''' Codes that appear more than once, with blanks excluded, are merged into one row each. The
    ''' keeper is the lowest ID whose name matches the default name, or otherwise the lowest ID with
    ''' that code. For example, for code TX with ID 4 'Tx' and ID 9 'Texas', where the default is
    ''' Texas, ID 9 is kept and ID 4 is repointed and deleted.
    ''' </summary>
    Private Sub FixDuplicateStates()
        Try
            Dim dsDefaultStates As DataSet = _GetDefaultData("STATES", Nothing)
            Dim dv As DataView = Main.DM.GetData("SELECT UPPER(TRIM(IFNULL(CODE,''))) AS STATECODE FROM STATES WHERE TRIM(IFNULL(CODE,'')) <> '' GROUP BY UPPER(TRIM(IFNULL(CODE,''))) HAVING COUNT(*) > 1", True)
            If dv Is Nothing OrElse dv.Count = 0 Then
                If dsDefaultStates IsNot Nothing Then dsDefaultStates.Dispose()
                Exit Sub
            End If

            For i As Integer = 0 To dv.Count - 1
                Dim code As String = dv(i)("STATECODE").ToString.Trim.Replace("'", "''")
                Dim defaultName As String = GetDefaultStateName(dsDefaultStates, code).Replace("'", "''")
                Dim keepId As Integer = 0

                If defaultName.Trim.Length > 0 Then
                    Dim dvKeep As DataView = Main.DM.GetData("SELECT MIN(ID) AS KEEP_ID FROM STATES WHERE UPPER(TRIM(IFNULL(CODE,''))) = '" + code + "' AND UPPER(TRIM(IFNULL(NAME,''))) = '" + defaultName.ToUpper + "'", True)
                    If dvKeep IsNot Nothing AndAlso dvKeep.Count > 0 AndAlso Not IsDBNull(dvKeep(0)("KEEP_ID")) Then
                        keepId = dvKeep(0)("KEEP_ID")
                    End If
                End If

                If keepId = 0 Then
                    Dim dvKeep As DataView = Main.DM.GetData("SELECT MIN(ID) AS KEEP_ID FROM STATES WHERE UPPER(TRIM(IFNULL(CODE,''))) = '" + code + "'", True)
                    If dvKeep IsNot Nothing AndAlso dvKeep.Count > 0 AndAlso Not IsDBNull(dvKeep(0)("KEEP_ID")) Then
                        keepId = dvKeep(0)("KEEP_ID")
                    End If
                End If

                ' If no keeper was found, keepId stays 0 and the code is skipped.
                If keepId <= 0 Then
                    Continue For
                End If

                Dim dvDuplicates As DataView = Main.DM.GetData("SELECT ID FROM STATES WHERE UPPER(TRIM(IFNULL(CODE,''))) = '" + code + "' AND ID <> " + keepId.ToString, True)
                If dvDuplicates Is Nothing Then
                    Continue For
                End If

                For j As Integer = 0 To dvDuplicates.Count - 1
                    Dim oldId As Integer = dvDuplicates(j)("ID")
                    ' References are moved before the delete, and each merge is logged with both
                    ' IDs.
                    UpdateDuplicateStateReferences(oldId, keepId)
                    Main.DM.Execute("DELETE FROM STATES WHERE ID = " + oldId.ToString)
                    ReindexLog("Merged duplicate STATES code=" + code + " oldId=" + oldId.ToString + " keepId=" + keepId.ToString)
                Next
            Next

            If dsDefaultStates IsNot Nothing Then dsDefaultStates.Dispose()
        Catch ex As Exception
            ' A failure is logged, and any remaining codes are left unmerged.
            ReindexLog("Unable to merge duplicate STATES rows during reindex: " + ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' PAYTYPE rows with the same trimmed name are merged into the lowest ID. PAYNADJ and CHECKS
    ''' are repointed first, and then the other rows are deleted. Failures are reported through
    ''' Main.tr with only the message.
    ''' </summary>
    Private Sub FixDuplicatePayTypes()
        Try
            Dim dv As DataView = Main.DM.GetData("SELECT TRIM(IFNULL(NAME,'')) AS PAYTYPENAME, MIN(ID) AS KEEP_ID FROM PAYTYPE GROUP BY TRIM(IFNULL(NAME,'')) HAVING COUNT(*) > 1", True)
            If dv Is Nothing OrElse dv.Count = 0 Then Exit Sub
            For i As Integer = 0 To dv.Count - 1
                Dim name As String = dv(i)("PAYTYPENAME").ToString.Replace("'", "''")
                Dim keepTypeId As Integer = dv(i)("KEEP_ID")
                Main.DM.Execute("UPDATE PAYNADJ SET IDPAYTYPE = " + keepTypeId.ToString + " WHERE IDPAYTYPE IN (SELECT ID FROM (SELECT ID FROM PAYTYPE WHERE TRIM(IFNULL(NAME,'')) = '" + name + "' AND ID <> " + keepTypeId.ToString + ") X)")
                Main.DM.Execute("UPDATE CHECKS SET IDPAYTYPE = " + keepTypeId.ToString + " WHERE IDPAYTYPE IN (SELECT ID FROM (SELECT ID FROM PAYTYPE WHERE TRIM(IFNULL(NAME,'')) = '" + name + "' AND ID <> " + keepTypeId.ToString + ") X)")
                Main.DM.Execute("DELETE FROM PAYTYPE WHERE TRIM(IFNULL(NAME,'')) = '" + name + "' AND ID <> " + keepTypeId.ToString)
            Next
        Catch ex As Exception
            Main.tr("Unable to merge duplicate PAYTYPE rows during reindex: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Makes three passes over the patient tables. The first checks PANs and sets PAN_KEY; the
    ''' second adds missing PATIENT2 rows for PATIENT1 IDs; the third adds placeholder PATIENT1 rows
    ''' for orphan PATIENT2 IDs. It always returns True.
    ''' </summary>
    Private Function CheckTable_PATIENT1(ByVal lo As Object) As Boolean
        With CType(lo, FrReindex)
            Dim i, j, CurId As Integer
            Dim Pan, sPN, sPN2, sNM As String
            Dim Row, Row2 As DataRow
            Dim maxPN As Integer
            Dim PN As Integer = 0

            maxPN = 0

            Dim arP1 As arPatients = Main.DM.GetAllPatients1
            Dim arP2 As arPatients = Main.DM.GetAllPatients2

            For i = 0 To arP1.Count - 1

                Pan = arP1(i).PAN
                ' Numeric PANs are tracked only when IsPAN2 is off, and a PAN that does not parse
                ' counts as 0.
                If Not Main.SI.IsPAN2 Then
                    Try
                        PN = Integer.Parse(Pan)
                    Catch ex As Exception
                        PN = 0
                    End Try
                    maxPN = Main.Max(maxPN, PN)
                End If

                ' Проверяем на дубликаты Pan номеров
                For j = 0 To arP1.Count - 1
                    ' Each patient that shares a PAN is reported once for every other patient with
                    ' the same PAN, so two sharers give two messages.
                    If j <> i AndAlso Pan = arP1(j).PAN Then
                        sNM = arP1(j).LastName + " " + arP1(j).FirstName
                        Main.tr("Duplicated PAN in table: " + "PATIENT1" + ". Check patient: " + Pan + " " + sNM)
                    End If
                Next

                ' The first two passes share one progress range. With Count = 10, the first pass
                ' reports 1 to 5 and the second reports 6 to 10; the third pass restarts against
                ' arP2.Count.
                .ProgBarRefresh(i \ 2 + 1, arP1.Count)
            Next

            If Not Main.SI.IsPAN2 Then
                ' The next PAN key is set one past the highest. For example, PANs "17", "42" and
                ' "abc" give P_KEY 43, and all non-numeric PANs give 1.
                maxPN += 1
                Main.DM.Execute("update PAN_KEY set P_KEY=" + maxPN.ToString)
            End If

            ' Проверяем что PN PATIENT1 есть в PATIENT2
            For i = 0 To arP1.Count - 1
                CurId = arP1(i).Id
                If Not arP2.FindId(CurId) Then
                    Pan = arP1(i).PAN
                    sNM = arP1(i).LastName + " " + arP1(i).FirstName

                    Main.tr("Check patient data for: " + Pan + " " + sNM)
                    ' The row returned for ID 0 serves as a template, and its ID is replaced with
                    ' the missing patient's ID before the insert.
                    Row2 = Main.DM.Patient.GetRowById2(0)
                    Row2("ID") = CurId
                    Main.DS.GetInsertCommand("PATIENT2", Row2, CurId, Main.DM.GetConnection()).ExecuteNonQuery()

                End If
                .ProgBarRefresh(arP1.Count \ 2 + i \ 2 + 1, arP1.Count)
            Next

            ' Проверяем что PN PATIENT2 есть в PATIENT1
            For i = 0 To arP2.Count - 1
                CurId = arP2(i).Id
                If Not arP1.FindId(CurId) Then
                    Main.tr("Check patient data for: ??? ???")
                    ' The placeholder has "???" names and PAN "0", so staff can find and complete
                    ' it.
                    Row = Main.DM.Patient.GetRowById1(0)
                    Row("ID") = CurId
                    Row("FIRSTNAME") = "???"
                    Row("LASTNAME") = "???"
                    Row("PAN") = "0"
                    Main.DS.GetInsertCommand("PATIENT1", Row, CurId, Main.DM.GetConnection()).ExecuteNonQuery()
                End If
                .ProgBarRefresh(i + 1, arP2.Count)
            Next
        End With

        Return True
    End Function

    ''' <summary>
    ''' Links electronic insurers that lack a MEDICARE link. When MEDICARE is empty, a new key is
    ''' reserved. A default row copying the SYSINFO fields is inserted only if such insurers exist,
    ''' and it is skipped entirely when SYSINFO has no rows. Otherwise the existing DEFMED row is
    ''' used. It always returns True.
    ''' </summary>
    Public Function CheckDataMedicareInsur() As Boolean
        Dim id As Integer = 0

        If Main.DM.Medicare.GetRowsCount = 0 Then
            Dim NewId As Integer = Main.PK.GetNewId
            id = NewId

            Dim dvSysInfo As DataView = Main.DM.SysInfo.GetDataView(True)
            If dvSysInfo.Count = 0 Then
                Return True
            End If

            ' Electronic insurers with no link get a default row under the new key, holding the
            ' receiver, submitter and type that SYSINFO keeps for the default row.
            If Main.DM.GetDataCount("select count(*) from INSUR where IDMEDICARE=0 and BILLTYPE='Electronic'") > 0 Then
                Dim rw As DataRow = Main.DM.Medicare.GetNewRow
                For Each sFld As String In {"RECEIVER", "RECEIVERID", "SUBMITTER", "TYPE"}
                    rw(sFld) = dvSysInfo(0)(sFld)
                Next
                rw("ID") = NewId
                rw("DEFMED") = True
                GetInsertCommand("MEDICARE", rw, NewId, Main.DM.GetConnection).ExecuteNonQuery()
            End If
            ' This statement already links the rows in the empty-table branch, so the update
            ' further down finds nothing left to change there.
            Main.DM.Execute("update INSUR set IDMEDICARE=" + NewId.ToString + " where IDMEDICARE=0 and BILLTYPE='Electronic'")
        Else
            Dim dv As DataView = Main.DM.GetData("select ID from MEDICARE where DEFMED")
            If dv.Count > 0 Then
                id = dv(0)("ID")
            End If
            ' The view is cleared and disposed once the default ID has been read.
            dv.Table.Clear() : dv.Dispose() : dv = Nothing
        End If

        ' In the non-empty branch this is the only linking step. Without a DEFMED row, id stays 0
        ' and no insurer changes.
        If id > 0 Then
            Main.DM.Execute("update INSUR set IDMEDICARE=" + id.ToString + " where IDMEDICARE=0 and BILLTYPE='Electronic'")
        End If

        Return True
    End Function

    ''' <summary>
    ''' Each MODIFIER with an ID below 1000 moves to a fresh key, and the modifier columns follow
    ''' it: one in INSUR, two in PROCCODE and four in TRANSACT. For example, if modifier 7 becomes
    ''' N, TRANSACT rows with IDMODIF3 = 7 now hold N. The ID list is read once before any change,
    ''' so renumbered rows are not visited again.
    ''' </summary>
    Public Function CheckDataModifiers(ByVal lo As Object) As Boolean
        Dim dv As DataView = Main.DM.GetData("SELECT ID FROM MODIFIER WHERE ID < 1000")

        With CType(lo, FrReindex)
            Dim i, OldId, NewId As Integer

            For i = 0 To dv.Count - 1
                OldId = dv(i)("ID")
                NewId = Main.PK.GetNewId()

                Main.DM.Execute("UPDATE MODIFIER SET ID = " & NewId & " WHERE ID = " & OldId)

                Main.DM.Execute("UPDATE INSUR SET IDMODIF = " & NewId & " WHERE IDMODIF = " & OldId)
                Main.DM.Execute("UPDATE PROCCODE SET IDMODIF = " & NewId & " WHERE IDMODIF = " & OldId)
                Main.DM.Execute("UPDATE PROCCODE SET IDMODIF2 = " & NewId & " WHERE IDMODIF2 = " & OldId)

                Main.DM.Execute("UPDATE TRANSACT SET IDMODIF1 = " & NewId & " WHERE IDMODIF1 = " & OldId)
                Main.DM.Execute("UPDATE TRANSACT SET IDMODIF2 = " & NewId & " WHERE IDMODIF2 = " & OldId)
                Main.DM.Execute("UPDATE TRANSACT SET IDMODIF3 = " & NewId & " WHERE IDMODIF3 = " & OldId)
                Main.DM.Execute("UPDATE TRANSACT SET IDMODIF4 = " & NewId & " WHERE IDMODIF4 = " & OldId)

                .ProgBarRefresh(i + 1, dv.Count)
            Next
        End With

        dv.Table.Clear() : dv.Dispose() : dv = Nothing

        Return True
    End Function

End Class
