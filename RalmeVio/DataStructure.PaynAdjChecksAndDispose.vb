' Runs consistency checks and repairs over the MySQL tables behind patients, claims, payments and
' adjustments, transactions, users, states, the provider NPI list and the primary-key counter, and
' releases this class's cached table-structure data on Dispose. Each check loads rows either
' through a MySqlDataAdapter whose commands DM builds, or through DM.GetData views. It walks those
' rows, reports each problem through tr, and writes changes back by adapter update,
' UpdatePatient1Table/UpdatePatient2Table or direct SQL through DM.Execute. The flags
' IsFullCheckData, IsNeedMoveDataPatients and IsNeedFillEmptyReferring are shared with the rest of
' the class and decide which steps run. Progress goes to the object passed as lo, cast to
' FrReindex.
Option Strict Off
Option Explicit On

Imports MySql.Data.MySqlClient

Partial Public Class DataStructure
    Implements IDisposable

    'tables list
    'Check status
    'Status messages

    Public Function CheckTable_PATIENT2_NEW(ByVal lo As Object) As Boolean
        ' Loads PATIENT2, PATIENT1, PATEXT, PHYS and, on a full check, CLAIMS into one DataSet,
        ' linked by relations keyed on PATIENT2.ID. For each PATIENT2 row it copies a claim
        ' balance, sets ISNOTE, reports bad provider, referring, employment and marital ids, and
        ' may fill an empty referring id. Modified rows are then written back. The only return is
        ' True; failures surface as exceptions from the data calls.
        Dim oPatTable As DataTable = New DataTable
        Dim OdpPat2 As MySqlDataAdapter = New MySqlDataAdapter
        Dim oExtTable As DataTable = New DataTable
        Dim oPatTable1 As DataTable = New DataTable
        Dim oClaimsTable As DataTable = New DataTable
        Dim oTabProv As DataTable = New DataTable
        Dim dsPatients As DataSet
        Dim oPatDataView As DataView
        'PATIENT2
        DM.createSelectCommand(OdpPat2, "PATIENT2", "", "")
        OdpPat2.Fill(oPatTable)
        oPatTable.TableName = "PATIENT2"
        ' The key column is found by name, ignoring case and surrounding spaces, so a column named
        ' " id " also matches.
        Dim apk(1) As DataColumn
        For Each oColumn As DataColumn In oPatTable.Columns
            If (oColumn.ColumnName.Trim.ToUpper.Equals("ID")) Then
                apk(0) = oColumn
                Exit For
            End If
        Next
        oPatTable.PrimaryKey = apk
        ' The insert, update and delete commands are built against the filled table, so they see
        ' the columns that Fill loaded.
        DM.createInsertCommand(OdpPat2, oPatTable, "PATIENT2")
        DM.createUpdateCommand(OdpPat2, oPatTable, "PATIENT2")
        DM.createDeleteCommand(OdpPat2, oPatTable, "PATIENT2")

        Dim OdpPat1b As MySqlDataAdapter = New MySqlDataAdapter
        DM.createSelectCommand(OdpPat1b, "PATIENT1", "", "")
        OdpPat1b.Fill(oPatTable1)
        oPatTable1.TableName = "PATIENT1"
        Dim apk1(1) As DataColumn
        For Each oColumn As DataColumn In oPatTable1.Columns
            If (oColumn.ColumnName.Trim.ToUpper.Equals("ID")) Then
                apk1(0) = oColumn
                Exit For
            End If
        Next
        oPatTable1.PrimaryKey = apk1
        DM.createInsertCommand(OdpPat1b, oPatTable1, "PATIENT1")
        DM.createUpdateCommand(OdpPat1b, oPatTable1, "PATIENT1")
        DM.createDeleteCommand(OdpPat1b, oPatTable1, "PATIENT1")
        '===================================================================================================================
        If IsFullCheckData Then
            Dim OdpClaims2 As MySqlDataAdapter = New MySqlDataAdapter
            DM.createSelectCommand(OdpClaims2, "CLAIMS", "", "")
            OdpClaims2.Fill(oClaimsTable)
            oClaimsTable.TableName = "CLAIMS"
            Dim apk3(1) As DataColumn
            For Each oColumn As DataColumn In oClaimsTable.Columns
                If (oColumn.ColumnName.Trim.ToUpper.Equals("ID")) Then
                    apk3(0) = oColumn
                    Exit For
                End If
            Next
            oClaimsTable.PrimaryKey = apk3
            IsNeedMoveDataPatients = True
        End If
        '=================================================================================================================
        'EXT
        Dim OdpPatExt2 As MySqlDataAdapter = New MySqlDataAdapter
        DM.createSelectCommand(OdpPatExt2, "PATEXT", "", "")
        OdpPatExt2.Fill(oExtTable)
        oExtTable.TableName = "PATEXT"
        'prov table
        Dim OdpProv2 As MySqlDataAdapter = New MySqlDataAdapter
        DM.createSelectCommand(OdpProv2, "PHYS", "", "")
        OdpProv2.Fill(oTabProv)
        oTabProv.TableName = "PHYS"
        'prov table
        Dim apkProv(1) As DataColumn
        For Each oColumn As DataColumn In oTabProv.Columns
            If (oColumn.ColumnName.Trim.ToUpper.Equals("ID")) Then
                apkProv(0) = oColumn
                Exit For
            End If
        Next
        oTabProv.PrimaryKey = apkProv
        ' This view keeps the PHYS rows for which the PROVREF filter expression is true, sorted by
        ' CODE. Its first row supplies the default referring id used when IsNeedFillEmptyReferring
        ' is set.
        oPatDataView = New DataView(oTabProv, "PROVREF", "CODE", DataViewRowState.CurrentRows)
        ' All five tables must sit in one DataSet before relations can join them. The TableName
        ' values set above are the names the relation code looks up.
        dsPatients = New DataSet
        dsPatients.Tables.Add(oPatTable)
        dsPatients.Tables.Add(oPatTable1)
        dsPatients.Tables.Add(oClaimsTable)
        dsPatients.Tables.Add(oExtTable)
        dsPatients.Tables.Add(oTabProv)
        ' Relations.Add with this overload also creates a unique constraint on the parent column
        ' and a foreign-key constraint on the child. Each child key value must therefore already
        ' have a PATIENT2 row with that ID, or Add throws.
        If (oClaimsTable.Rows.Count > 0) Then
            dsPatients.Relations.Add("claimPatient2Rel", dsPatients.Tables("PATIENT2").Columns("ID"), dsPatients.Tables("CLAIMS").Columns("IDPATIENT"))
        End If

        ' PATEXT and PATIENT1 are joined one-to-one by their own ID column, so a child row shares
        ' its ID with its PATIENT2 parent.
        dsPatients.Relations.Add("patExtPatient2Rel", dsPatients.Tables("PATIENT2").Columns("ID"), dsPatients.Tables("PATEXT").Columns("ID"))
        dsPatients.Relations.Add("patient1Patient2Rel", dsPatients.Tables("PATIENT2").Columns("ID"), dsPatients.Tables("PATIENT1").Columns("ID"))
        For nRowIndex = 0 To oPatTable.Rows.Count - 1
            Dim odrP2, odrP1 As DataRow
            Dim odrows As DataRow()
            Dim strFullName As String = ""
            Dim strPAN As String = ""
            odrP2 = oPatTable.Rows(nRowIndex)
            odrP1 = Nothing
            Dim aPat1Rows As DataRow() = odrP2.GetChildRows("patient1Patient2Rel")
            ' Only the first PATIENT1 child is used. When there is none, the name and PAN stay
            ' empty strings in every message for this patient.
            If aPat1Rows IsNot Nothing AndAlso aPat1Rows.Length > 0 Then odrP1 = aPat1Rows(0)
            If odrP1 IsNot Nothing Then
                strFullName = GetFullName(CStr(odrP1("LASTNAME")).Trim, CStr(odrP1("FIRSTNAME")).Trim)
                strPAN = CStr(odrP1("PAN")).Trim
            End If

            ''=====================================================================================================================
            If IsFullCheckData AndAlso dsPatients.Relations.Contains("claimPatient2Rel") Then
                Dim oChildClaims As DataRow()
                oChildClaims = odrP2.GetChildRows("claimPatient2Rel")
                If oChildClaims IsNot Nothing Then
                    If oChildClaims.Length > 0 Then
                        odrP2("BALANCE") = CDec(oChildClaims(oChildClaims.Length - 1)("BALANCE"))
                    End If
                End If
            End If
            '=====================================================================================================================
            odrows = odrP2.GetChildRows("patExtPatient2Rel")
            If (odrows IsNot Nothing) AndAlso (0 < odrows.Length) Then
                odrP2("ISNOTE") = 1
            Else
                odrP2("ISNOTE") = 0
            End If
            ' Both ids are looked up in PHYS. An id above 0 with no matching PHYS row is reported,
            ' while 0 or a negative id skips this report. Referring is checked before provider.
            If IsNeedMoveDataPatients Then
                Dim nId As Integer
                Dim dr() As DataRow
                nId = CInt(odrP2("IDPHYSPROV"))
                dr = oTabProv.Select("ID=" + nId.ToString)
                If dr IsNot Nothing Then
                    Dim nn = dr.Length
                End If
                'Referred
                Dim nIdRefFind As Integer
                Dim drRef() As DataRow
                nIdRefFind = CInt(odrP2("IDPHYSREF"))
                drRef = oTabProv.Select("ID=" + nIdRefFind.ToString)
                If (nIdRefFind > 0) AndAlso (drRef.Length = 0) Then
                    tr("Invalid data in table: PATIENT2" + vbCr +
                       "Patient: " + strFullName + " have invalid Referring ID: " + nIdRefFind.ToString + vbCr + vbCr +
                                                                    "Please check Patient data!")
                End If
                If (nId > 0) AndAlso (dr.Length = 0) Then
                    tr("Invalid data in table: PATIENT2" + vbCr +
                       "Patient (Name: " + strFullName + ", PAN: " + strPAN + ") has an invalid Provider ID: " + nId.ToString + vbCr + vbCr +
                       "Please check Patient data!")
                End If
            End If

            ' Only negative ids are reported in these three checks; 0 passes without a message.
            If CInt(odrP2("IDEMPLSTAT")) < 0 Then
                tr("Check Employment Status for Patient (Name: " + strFullName + ", PAN: " + strPAN + ")")
            End If
            If CInt(odrP2("IDPHYSPROV")) < 0 Then
                tr("Check Provider for Patient (Name: " + strFullName + ", PAN: " + strPAN + ")")
            End If
            If CInt(odrP2("IDMARITAL")) < 0 Then
                tr("Check Marital Status for Patient (Name: " + strFullName + ", PAN: " + strPAN + ")")
            End If
            '2016-04-07
            Dim nIdRefDefault As Integer = 0
            ' When filling is on, the default is the ID of the first row of the PROVREF view, or 0
            ' if the view is empty. A referring id of 0 or less is replaced only when that default
            ' is above 0. For example, IDPHYSREF 0 with a first PROVREF row of ID 42 becomes 42
            ' and is logged. When filling is off, only negative referring ids are reported.
            If IsNeedFillEmptyReferring Then
                Dim oRowView As DataRowView = Nothing
                If oPatDataView.Count > 0 Then oRowView = oPatDataView.Item(0)
                If oRowView IsNot Nothing Then
                    nIdRefDefault = CInt(oRowView.Item("ID"))
                Else
                    nIdRefDefault = 0
                End If

                If (CInt(odrP2("IDPHYSREF")) <= 0) AndAlso (nIdRefDefault > 0) Then
                    odrP2("IDPHYSREF") = nIdRefDefault
                    tr("Fixed Invalid Referring for Patient (Name: " + strFullName + ", PAN: " + strPAN + ")")
                End If
            Else
                If (CInt(odrP2("IDPHYSREF")) < 0) Then
                    tr("Check Referring for Patient (Name: " + strFullName + ", PAN: " + strPAN + ")")
                End If
            End If
            ' Progress is optional here. A Nothing lo skips it, and any other value must be an
            ' FrReindex.
            If lo IsNot Nothing Then
                CType(lo, FrReindex).ProgBarRefresh(nRowIndex + 1, oPatTable.Rows.Count)
            End If
        Next
        ' The flag is cleared after the pass, so provider validation runs only on passes that
        ' loaded CLAIMS.
        IsNeedMoveDataPatients = False
        OdpPat2.UpdateBatchSize = 500
        ' Only rows in the ModifiedCurrent state are handed to UpdatePatient2Table, together with
        ' lo for progress. Rows that are unchanged, added or deleted are not passed.
        If oPatTable.GetChanges() IsNot Nothing Then
            If (oPatTable.GetChanges.Rows.Count > 0) Then
                UpdatePatient2Table(oPatTable.Select("", "", DataViewRowState.ModifiedCurrent), lo)
            End If
        End If
        OdpPat1b.UpdateBatchSize = 500
        If oPatTable1.GetChanges() IsNot Nothing Then
            If (oPatTable1.GetChanges.Rows.Count > 0) Then
                UpdatePatient1Table(oPatTable1.Select("", "", DataViewRowState.ModifiedCurrent), lo)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns "Last, First" when both parts are non-empty, the one non-empty part when only one is
    ''' given, and "" when both are empty. For example, ("Last", "") gives "Last". Emptiness is
    ''' tested on the untrimmed inputs, so callers pass trimmed values.
    ''' </summary>
    Function GetFullName(ByVal sLastName As String, ByVal sFirstName As String) As String
        Dim sResult As String
        If (sLastName.Length > 0) Then
            If (sFirstName.Length > 0) Then
                sResult = sLastName.Trim + ", " + sFirstName.Trim
            Else
                sResult = sLastName
            End If
        Else
            If (sFirstName.Length > 0) Then
                sResult = sFirstName
            Else
                sResult = ""
            End If
        End If
        Return sResult
    End Function

    ''' <summary>
    ''' Makes sure PROVNPI holds a row with CODE "G5". The view is cleared and disposed afterward,
    ''' and the result is always True.
    ''' </summary>
    Private Function CheckTable_PROVNPI() As Boolean
        Dim dv As DataView = DM.GetData("select * from PROVNPI")
        _CheckAddRow(dv, "G5", "Commercial-G5")
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Compares each trimmed CODE to sCode exactly, with case counting, and stops at the first
    ''' match. A new row is inserted only when no row matches, using an id from PK.GetNewId and
    ''' MySQL-escaped values.
    ''' </summary>
    Private Sub _CheckAddRow(dv As DataView, sCode As String, sName As String)
        Dim i As Integer, bFound As Boolean
        bFound = False
        For i = 0 To dv.Count - 1
            If CStr(dv(i).Item("CODE")).Trim = sCode Then
                bFound = True
                Exit For
            End If
        Next
        If Not bFound Then
            Dim nId As Integer
            nId = PK.GetNewId()
            DM.Execute("insert into PROVNPI (ID,CODE,NAME) " +
                       "values (" + nId.ToString + ",'" + MySqlHelper.EscapeString(sCode) + "','" + MySqlHelper.EscapeString(sName) + "')")
        End If
    End Sub


    ''' <summary>
    ''' Takes payment and adjustment rows that have no insurance detail id and copies one from their
    ''' claim. The primary and independent types take the claim's IDINSURDET, secondary takes
    ''' IDINSURSEC and tertiary takes IDINSURTER. Patient, lawyer and any other type are left as
    ''' they are, and a row whose claim is not found is skipped. Each copy is a separate UPDATE.
    ''' </summary>
    Private Function FixPaynAdjInsurDet() As Boolean
        Dim dv As DataView
        dv = DM.GetData("SELECT * from paynadj where idinsurdet = 0 and pnbtype2 in (1,2,6,7)")
        For i = 0 To dv.Count - 1
            Dim oDRV As DataRowView
            oDRV = dv.Item(i)
            Dim idPaynAdj As Integer = 0
            If oDRV IsNot Nothing Then
                idPaynAdj = CInt(oDRV("ID"))
                Dim oClaims As DataRow
                oClaims = DM.Claims.GetRowById(CInt(oDRV("IDCLAIMS")))
                If oClaims IsNot Nothing Then
                    Dim nType As Integer
                    nType = CInt(oDRV("PNBTYPE2"))
                    If nType = CN_PRIMARY_1 OrElse nType = CN_INDEPENDENT_7 Then
                        DM.Execute(String.Format("UPDATE paynadj" +
                                        " set idinsurdet = {0} where id = {1}",
                                        oClaims("IDINSURDET").ToString, idPaynAdj))
                    ElseIf nType = CN_SECONDARY_2 Then
                        DM.Execute(String.Format("UPDATE paynadj" +
                                       " set idinsurdet = {0} where id = {1}",
                                       oClaims("IDINSURSEC").ToString, idPaynAdj))
                    ElseIf nType = CN_PATIENT_3 Then
                    ElseIf nType = CN_LAWYER_4 Then
                    ElseIf nType = CN_TERTIARY_6 Then
                        DM.Execute(String.Format("UPDATE paynadj" +
                                       " set idinsurdet = {0} where id = {1}",
                                       oClaims("IDINSURTER").ToString, idPaynAdj))
                    End If
                End If
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Deletes every PAYNADJ row whose IDCLAIMS or IDPATIENT is below 1 and returns early when
    ''' there are none. A message is written only when the patient exists in PATIENT1 and IDCLAIMS
    ''' is below 1. For example, IDCLAIMS 0 with a known IDPATIENT 15 is logged and then deleted,
    ''' while a row with IDPATIENT 0 is deleted silently. lo is used without a Nothing check.
    ''' </summary>
    Private Function CheckTable_PAYNADJ_NEW(ByVal lo As Object) As Boolean
        Dim oPatAdjTable As DataTable = New DataTable
        Dim oPatAdjAdapter As MySqlDataAdapter = New MySqlDataAdapter
        DM.createSelectCommand(oPatAdjAdapter, "PAYNADJ", "", "")
        oPatAdjAdapter.Fill(oPatAdjTable)
        oPatAdjTable.TableName = "PAYNADJ"
        DM.createInsertCommand(oPatAdjAdapter, oPatAdjTable, "PAYNADJ")
        DM.createUpdateCommand(oPatAdjAdapter, oPatAdjTable, "PAYNADJ")
        DM.createDeleteCommand(oPatAdjAdapter, oPatAdjTable, "PAYNADJ")
        Dim drDeleted() As DataRow
        drDeleted = oPatAdjTable.Select("IDCLAIMS<1 or IDPATIENT<1")
        If drDeleted.Length = 0 Then
            Return True
        End If
        Dim oPatientsDt As DataTable
        oPatientsDt = DM.GetData("SELECT * FROM patient1").Table
        Dim i As Integer, nIdClaims As Integer, nIdPatient As Integer, nID As Integer
        For i = 0 To drDeleted.Length - 1
            nID = CInt(drDeleted(i)("ID"))
            nIdClaims = CInt(drDeleted(i)("IDCLAIMS"))
            nIdPatient = CInt(drDeleted(i)("IDPATIENT"))
            ' The nIdPatient > 0 test comes first, so PATIENT1 is searched only for positive ids.
            If nIdPatient > 0 AndAlso oPatientsDt.Select("ID = " + CStr(nIdPatient)).Length > 0 Then

                Dim drRow As DataRow
                ' Reached only when PATIENT1 has a row for this IDPATIENT, so element 0 is
                ' present.
                drRow = oPatientsDt.Select("ID = " + CStr(nIdPatient))(0)
                Dim rowDHCF As DataRow = drRow
                Dim strPatientFirstName As String = CStr(rowDHCF.Item("FIRSTNAME")).Trim
                Dim strPatientLastName As String = CStr(rowDHCF.Item("LASTNAME")).Trim
                Dim strPatientPAN As String = CStr(rowDHCF.Item("PAN")).Trim
                Dim patientFullName As String
                ' Builds the name the same way GetFullName does.
                If strPatientLastName.Length > 0 Then
                    If strPatientFirstName.Length > 0 Then
                        patientFullName = strPatientLastName.Trim + ", " + strPatientFirstName.Trim
                    Else
                        patientFullName = strPatientLastName
                    End If
                Else
                    If strPatientFirstName.Length > 0 Then
                        patientFullName = strPatientFirstName
                    Else
                        patientFullName = ""
                    End If
                End If
                If nIdClaims < 1 Then tr("Invalid data in table: PAYNADJ, IDCLAIM: " + nIdClaims.ToString + vbCr +
                   "Check claims, patient: " + strPatientPAN + " " + patientFullName)
            End If
            ' Delete only marks the row. It is removed from the database when the adapter Update
            ' below sends the changes.
            drDeleted(i).Delete()
            CType(lo, FrReindex).ProgBarRefresh(i + 1, drDeleted.Length)
        Next

        oPatAdjAdapter.UpdateBatchSize = 500
        If oPatAdjTable.GetChanges() IsNot Nothing Then
            If (oPatAdjTable.Rows.Count > 0) Then
                ' GetChanges here holds the deleted rows, which the adapter sends through the
                ' delete command built earlier, in batches of up to 500.
                oPatAdjAdapter.Update(oPatAdjTable.GetChanges)
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Runs two passes over TRANSACT. The first only reports rows whose IDSERVPL has no SERVPL row,
    ''' using a linear scan of SERVPL for each transaction. The second deletes rows with IDCLAIMS =
    ''' 0, logging the patient for each one. lo must be an FrReindex, because both passes report
    ''' progress without a Nothing check.
    ''' </summary>
    Private Function CheckTable_TRANSACT(ByVal lo As Object) As Boolean
        Dim dvTrans As DataView
        Dim bProcessRecord As Boolean
        Dim dvServ As DataView
        Dim nIdServ As Integer
        Dim i As Integer, j As Integer, nIdClaims As Integer
        Dim nIdPatient As Integer
        dvTrans = DM.GetData("select ID,IDSERVPL,IDCLAIMS,IDPATIENT from TRANSACT")
        dvServ = DM.GetData("select ID from SERVPL")
        For i = 0 To dvTrans.Count - 1
            bProcessRecord = False
            nIdServ = CInt(dvTrans(i).Item("IDSERVPL"))
            ' The report sits inside the Else branch. A row is reported only when IDSERVPL is 1 or
            ' more and no SERVPL row has that ID; an id below 1 sets the flag but writes no
            ' message.
            If nIdServ < 1 Then
                bProcessRecord = True
            Else
                Dim bFound As Boolean = False
                For j = 0 To dvServ.Count - 1
                    If (CInt(dvServ(j).Item("ID")) = nIdServ) Then
                        bFound = True
                        Exit For
                    End If
                Next
                If Not bFound Then
                    bProcessRecord = True
                End If
                If bProcessRecord Then
                    nIdClaims = CInt(dvTrans(i).Item("IDCLAIMS"))
                    nIdPatient = CInt(dvTrans(i).Item("IDPATIENT"))
                    Dim strPatientFullName As String
                    strPatientFullName = DM.Patient.GetFullName(nIdPatient)
                    strPatientFullName = strPatientFullName.Trim
                    Dim strPanNumber As String
                    strPanNumber = DM.Patient.GetFieldStringById(nIdPatient, "PAN")
                    strPanNumber = strPanNumber.Trim
                    Dim strDOS As String
                    strDOS = DM.Claims.GetFieldDateById(nIdClaims, "DOS").ToShortDateString
                    tr("Invalid data in table: TRANSACT , IDSERVPL: " + nIdServ.ToString +
                        " Check claims, patient: " + strPanNumber + " " + strPatientFullName + " , DoS: " + strDOS)
                End If
            End If
            CType(lo, FrReindex).ProgBarRefresh(i + 1, dvTrans.Count)
        Next
        ' The inner join with PATIENT1 means only rows whose patient exists are found here, and
        ' only those are deleted. Each row is logged before its own DELETE statement runs.
        dvTrans = DM.GetData("select TRANSACT.ID,IDCLAIMS,IDPATIENT,PATIENT1.PAN,PATIENT1.FIRSTNAME,PATIENT1.LASTNAME from TRANSACT,PATIENT1 where IDCLAIMS=0 and TRANSACT.IDPATIENT=PATIENT1.ID")
        If dvTrans.Count > 0 Then
            For i = 0 To dvTrans.Count - 1
                Dim oRV As DataRowView
                oRV = dvTrans.Item(i)
                Dim strPatientFullName As String
                strPatientFullName = CStr(oRV("LASTNAME")).Trim + ", " + CStr(oRV("FIRSTNAME")).Trim + " PAN:" + CStr(oRV("PAN")).Trim
                Dim nId As Integer
                nId = CInt(oRV("ID"))
                tr("Removed invalid record in table: TRANSACT, empty IdClaims. Check all claims for Patient: " + strPatientFullName)
                DM.Execute("delete from TRANSACT where ID=" + nId.ToString)
                CType(lo, FrReindex).ProgBarRefresh(i + 1, dvTrans.Count)
            Next
        End If
        Return True

    End Function

    ''' <summary>
    ''' Only the first USERS row is examined. When its trimmed USERINFO has exactly 216 characters,
    ''' DM.Users.UpdateUserRightsField runs; any other length, or an empty table, leaves the data
    ''' alone.
    ''' </summary>
    Private Function CheckTable_USERS(ByVal lo As Object) As Boolean

        Dim dvUsers As DataView = DM.GetData("select * from USERS")
        If dvUsers.Table.Rows.Count > 0 Then
            Dim sUsersInfo As String = dvUsers.Item(0)("USERINFO").ToString().Trim()
            If sUsersInfo.Length = 216 Then
                DM.Users.UpdateUserRightsField()
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Sends all renames as one semicolon-separated batch. Codes are matched after trimming and
    ''' upper-casing, and a code with no row simply changes nothing.
    ''' </summary>
    Private Function CheckTable_STATES() As Boolean
        DM.Execute("update states set name = 'Armed Forces - Americas (except Canada)' where upper(trim(code)) = 'AA'" +
                    ";update states set name = 'Armed Forces - Europe, Canada, Middle East, Africa' where upper(trim(code)) = 'AE'" +
                    ";update states set name = 'Armed Forces - Pacific' where upper(trim(code)) = 'AP'" +
                    ";update states set name = 'American Samoa' where upper(trim(code)) = 'AS'" +
                    ";update states set name = 'Federated States of Micronesia' where upper(trim(code)) = 'FM'" +
                    ";update states set name = 'Guam' where upper(trim(code)) = 'GU'" +
                    ";update states set name = 'Marshall Islands' where upper(trim(code)) = 'MH'" +
                    ";update states set name = 'Northern Mariana Islands' where upper(trim(code)) = 'MP'" +
                    ";update states set name = 'Puerto Rico' where upper(trim(code)) = 'PR'" +
                    ";update states set name = 'Palau' where upper(trim(code)) = 'PW'" +
                    ";update states set name = 'Virgin Islands' where upper(trim(code)) = 'VI';")
        Return True
    End Function

#Region "IDisposable Support"
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean).
        Dispose(True)
        ' Finalization is suppressed because Dispose(True) has already released the managed data.
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' _oCurTable, TablesStructure and oTables are used without Nothing checks, so they must be
        ' set when Dispose runs. The other datasets and views are checked first.
        If disposing Then
            _oCurTable.Dispose()
            _oCurTable = Nothing
            TablesStructure.Tables(0).Rows.Clear()                      'TABLESSTRUCTURE
            TablesStructure.Dispose()
            TablesStructure = Nothing

            If dsTablesList IsNot Nothing Then
                dsTablesList.Clear()                                        'DICTTABLES
                dsTablesList.Dispose()
                dsTablesList = Nothing
            End If

            If dvTablesList IsNot Nothing Then
                dvTablesList.Table.Clear()                                      'DICTTABLES
                dvTablesList.Dispose()
                dvTablesList = Nothing
            End If

            If dsCurrentTable IsNot Nothing Then
                dsCurrentTable.Clear()                                      'WORKTABLE
                dsCurrentTable.Dispose()
                dsCurrentTable = Nothing
            End If
            ' The status and message fields are set to Nothing only to drop references. They hold
            ' no resources of their own.
            oTables.Clear()                                             'oTablesInfo
            oTables = Nothing
            SC_NEW = Nothing
            SC_OLD = Nothing
            SC_OK = Nothing
            SC_BADLEN = Nothing
            SC_BADTYPE = Nothing

            ST_CHECKING = Nothing
            ST_NEWFILE = Nothing
            ST_OK = Nothing
            ST_OLDSTRU = Nothing
            ST_MODISTRU = Nothing
            ST_ERRCREATEFILE = Nothing
            ST_ERRMODIFILE = Nothing
            ST_ERRPACKTABLE = Nothing
            ST_ERRCHECKDATA = Nothing
            ST_ERRCHECKFIELDSDATA = Nothing
            ST_CHECKDATA = Nothing
            _CurTable = Nothing
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Replaces TablesStructure with a DataSet holding one empty TABLESSTRUCTURE table. Names and
    ''' types are strings, length and decimals are Decimal, and the text, combo and grid sizes are
    ''' stored as strings. The result is always True.
    ''' </summary>
    Private Function _CreateEmptyDatasetTablesStructure() As Boolean
        TablesStructure = New DataSet()
        TablesStructure.Tables.Add()
        TablesStructure.Tables(0).TableName = "TABLESSTRUCTURE"
        'TABLE NAME
        TablesStructure.Tables(0).Columns.Add(New DataColumn("TABLENAME",
                                                Type.GetType("System.String")))
        'FIELD NAME
        TablesStructure.Tables(0).Columns.Add(New DataColumn("FIELDNAME",
                                                Type.GetType("System.String")))
        'FIELD TYPE
        TablesStructure.Tables(0).Columns.Add(New DataColumn("FIELDTYPE",
                        Type.GetType("System.String")))
        'FIELD LEN
        TablesStructure.Tables(0).Columns.Add(New DataColumn("FIELDLEN",
                        Type.GetType("System.Decimal")))
        'FIELD DECIMAL
        TablesStructure.Tables(0).Columns.Add(New DataColumn("FIELDDEC",
                        Type.GetType("System.Decimal")))
        'TXT.MAXLEN
        TablesStructure.Tables(0).Columns.Add(New DataColumn("TXTLEN",
                        Type.GetType("System.String")))
        'CMB.DROPDOWNLEN
        TablesStructure.Tables(0).Columns.Add(New DataColumn("CMBLEN",
                        Type.GetType("System.String")))
        'GRID.COLUMNLEN
        TablesStructure.Tables(0).Columns.Add(New DataColumn("GRIDLEN",
                        Type.GetType("System.String")))
        'COMMENTS - SOME OTHER SPEIFIC NOTES ABOUT FIELD
        TablesStructure.Tables(0).Columns.Add(New DataColumn("COMMENT",
                        Type.GetType("System.String")))

        Return True
    End Function

    ''' <summary>
    ''' Reads LASTNAME and FIRSTNAME for one PATIENT1 id and formats them through
    ''' DM.Patient.GetFullName. When no row has that id, the result is "".
    ''' </summary>
    Public Function GetPatientFullName(ByVal nIdPatient As Integer) As String
        Dim strResult As String
        Dim dv As DataView
        strResult = ""
        dv = DM.GetData("select LASTNAME,FIRSTNAME from PATIENT1 where ID=" + nIdPatient.ToString)
        If dv.Count > 0 Then
            strResult = DM.Patient.GetFullName(dv(0))
        End If
        Return strResult
    End Function
    ''' <summary>
    ''' Acts only while IsNeedMoveDataPatients is True and the PATIENT2 table exists. It then reads
    ''' each PATIENT2 row, looks up that patient's name and clears the flag, so a second call does
    ''' nothing.
    ''' </summary>
    Private Function _CopyPatient2ToPat1(ByVal lo As Object) As Boolean
        If IsNeedMoveDataPatients Then
            If DS.CheckIfTableExists("PATIENT2", False) Then
                Dim dtPatient2 As DataView
                dtPatient2 = DM.GetData("select ID,DOB,IDPHYSPROV,IDPHYSREF,NOINSUR from PATIENT2")
                For i = 0 To dtPatient2.Table.Rows.Count - 1
                    Dim nIdPatient As String = CInt(dtPatient2(i)("ID")).ToString.Trim
                    Dim strPacientFullName As String
                    strPacientFullName = GetPatientFullName(CInt(dtPatient2(i)("ID")))

                Next
                IsNeedMoveDataPatients = False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Sets each claim's DOS to the earliest SERVFROM among its transactions. For example, a claim
    ''' with transactions dated the 3rd and the 1st gets the 1st. The first failing UPDATE returns
    ''' False, and claims already updated keep their new DOS.
    ''' </summary>
    Private Function _CopyServFromTransactToClaims() As Boolean
        Dim dv As DataView
        dv = DM.GetData("select IDCLAIMS, min(SERVFROM) as DOS from TRANSACT group by IDCLAIMS order by IDCLAIMS")
        For i = 0 To dv.Count - 1
            Dim idClaims As Integer
            Dim dateDos As Date
            idClaims = CInt(dv(i)("IDCLAIMS"))
            dateDos = CDate(dv(i)("DOS"))
            If Not DM.Execute("update CLAIMS set DOS=" + DtoC(dateDos) + " where ID=" + idClaims.ToString) Then
                Return False
            End If
        Next
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return True
    End Function

    ''' <summary>
    ''' The new key is the larger of the stored P_KEY and the highest ID in each listed table,
    ''' raised to at least C_ID_FIRST, then plus one. For example, a stored value of 100 and a
    ''' highest table ID of 250 give 251, provided C_ID_FIRST is not above 250. The UPDATE has no
    ''' WHERE clause, so it sets every P_KEY row; with no row, a row with ID 1 is inserted.
    ''' </summary>
    Public Sub CalcLatestPKEY()
        Dim nPKey As Integer
        Dim dv As DataView
        dv = DM.GetData("select * from P_KEY")
        Dim bRecordExists As Boolean
        If dv.Count > 0 Then
            nPKey = CInt(dv(0)("P_KEY"))
            bRecordExists = True
        Else
            nPKey = 0
            bRecordExists = False
        End If

        nPKey = Max(nPKey, GetTableMaxId("ADMHR"))
        nPKey = Max(nPKey, GetTableMaxId("ADMTYPES"))
        nPKey = Max(nPKey, GetTableMaxId("AUDITTRAIL"))
        nPKey = Max(nPKey, GetTableMaxId("AUTOCOMPL"))
        nPKey = Max(nPKey, GetTableMaxId("BILLTYPES"))
        nPKey = Max(nPKey, GetTableMaxId("CHECKS"))
        nPKey = Max(nPKey, GetTableMaxId("CHECKSPM"))
        nPKey = Max(nPKey, GetTableMaxId("CLACON"))
        nPKey = Max(nPKey, GetTableMaxId("CLAIMS"))
        nPKey = Max(nPKey, GetTableMaxId("COPAY"))
        nPKey = Max(nPKey, GetTableMaxId("DIAGGROUP"))
        nPKey = Max(nPKey, GetTableMaxId("DIAGGRPITEMS"))
        nPKey = Max(nPKey, GetTableMaxId("DIAGNOS"))
        nPKey = Max(nPKey, GetTableMaxId("EMPLSTAT"))
        nPKey = Max(nPKey, GetTableMaxId("FACILITY"))
        nPKey = Max(nPKey, GetTableMaxId("FEE"))
        nPKey = Max(nPKey, GetTableMaxId("HOLIDAY"))
        nPKey = Max(nPKey, GetTableMaxId("INSUR"))
        nPKey = Max(nPKey, GetTableMaxId("INSURDETAILS"))
        nPKey = Max(nPKey, GetTableMaxId("LOGIN"))
        nPKey = Max(nPKey, GetTableMaxId("MODIFIER"))
        nPKey = Max(nPKey, GetTableMaxId("NOTES"))
        nPKey = Max(nPKey, GetTableMaxId("PARIDS"))
        nPKey = Max(nPKey, GetTableMaxId("PARTEXT"))
        nPKey = Max(nPKey, GetTableMaxId("PATDEF"))
        nPKey = Max(nPKey, GetTableMaxId("PATDOCS"))
        nPKey = Max(nPKey, GetTableMaxId("PATEXM"))
        nPKey = Max(nPKey, GetTableMaxId("PATEXT"))
        nPKey = Max(nPKey, GetTableMaxId("PATGROUP"))
        nPKey = Max(nPKey, GetTableMaxId("PATIENT1"))
        nPKey = Max(nPKey, GetTableMaxId("PATIENT2"))
        nPKey = Max(nPKey, GetTableMaxId("PATINS"))
        nPKey = Max(nPKey, GetTableMaxId("PATOLD"))
        nPKey = Max(nPKey, GetTableMaxId("PAYNADJ"))
        nPKey = Max(nPKey, GetTableMaxId("PAYTYPE"))
        nPKey = Max(nPKey, GetTableMaxId("PHYS"))
        nPKey = Max(nPKey, GetTableMaxId("PHYSIDS"))
        nPKey = Max(nPKey, GetTableMaxId("PRIORAUT"))
        nPKey = Max(nPKey, GetTableMaxId("PROCCODE"))
        nPKey = Max(nPKey, GetTableMaxId("PROCGROUP"))
        nPKey = Max(nPKey, GetTableMaxId("PROCGRPITEMS"))
        nPKey = Max(nPKey, GetTableMaxId("PROCPUSH"))
        nPKey = Max(nPKey, GetTableMaxId("SCHEDADJ"))
        nPKey = Max(nPKey, GetTableMaxId("SCHEDPAT"))
        nPKey = Max(nPKey, GetTableMaxId("SCHEDPROV"))
        nPKey = Max(nPKey, GetTableMaxId("SCHEDREC"))
        nPKey = Max(nPKey, GetTableMaxId("TODOLIST"))
        nPKey = Max(nPKey, GetTableMaxId("TRANSACT"))
        nPKey = Max(nPKey, GetTableMaxId("UBCODES"))
        nPKey = Max(nPKey, GetTableMaxId("UBPROCS"))
        nPKey = Max(nPKey, GetTableMaxId("UBREVS"))
        nPKey = Max(nPKey, GetTableMaxId("ZIPCODES"))

        If nPKey < C_ID_FIRST Then nPKey = C_ID_FIRST
        nPKey = nPKey + 1
        If bRecordExists Then
            DM.Execute("update P_KEY set P_KEY=" + nPKey.ToString)
        Else
            DM.Execute("insert into P_KEY (ID,P_KEY, GUID) values (1," + nPKey.ToString + ", -1)")
        End If
    End Sub

    ''' <summary>
    ''' The starting value of C_ID_FIRST is replaced in both branches. IFNULL makes an empty table
    ''' yield 0, so the result is never NULL. The table name is placed into the SQL text as given.
    ''' </summary>
    Private Function GetTableMaxId(ByVal sTable As String) As Integer
        Dim nMaxId As Integer = C_ID_FIRST
        Dim dv As DataView
        dv = DM.GetData("select IFNULL(max(ID),0) as MAXID from " + sTable)
        If dv.Count > 0 Then
            nMaxId = CInt(dv(0)("MAXID"))
        Else
            nMaxId = 0
        End If
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return nMaxId
    End Function

    ''' <summary>
    ''' Looks up the table in oTables and then its field. When either lookup gives Nothing, the
    ''' result is 0; otherwise it is the field's nFieldLen.
    ''' </summary>
    Public Function GetFieldMaxLen(ByVal TableName As String, ByVal FieldName As String) As Integer
        Dim oTable As TableInfo
        Dim oField As FieldInfo
        Dim nMaxLen As Integer = 0
        oTable = oTables(TableName)
        If oTable IsNot Nothing Then
            oField = oTable.GetField(FieldName)
            If oField IsNot Nothing Then nMaxLen = oField.nFieldLen
        End If
        oField = Nothing
        oTable = Nothing
        GetFieldMaxLen = nMaxLen

    End Function
End Class
