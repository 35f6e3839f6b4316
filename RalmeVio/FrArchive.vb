' Moves zero-balance claims and their dependent payment, transaction and procedure rows from the
' live tables into matching _ARCHIVE tables, and copies them back on request. Archiving walks five
' tables in a fixed order. For each table it copies the rows that pass a per-table filter and are
' not yet archived, then deletes from the live table every row whose ID is in its archive. Before
' copying in either direction, ModiStruTable adds, drops or redefines archive columns to match the
' live table, because both copy statements take their column list from the live table. Restoring
' either follows claim IDs picked in FrRestoreArchive to their dependent rows, or moves everything
' back and empties the archives.
Imports ExtAPI
Public Class FrArchive
    ''' <summary>
    ''' Status markers matched against the STATUS column that ModiStruTable reads from the live
    ''' table's structure rows after _CompareStructures has run on both tables.
    ''' </summary>
    Private SC_NEW As String = ".NEW."
    Private SC_OLD As String = ".OLD."
    Private SC_OK As String = ".OK."
    Private SC_BADLEN As String = ".BADLEN."
    Private SC_BADTYPE As String = ".BADTYPE."

    Public Sub New()
        InitializeComponent()
        Me.Text = Main.C_MED + " Archive"
        FormNew()
    End Sub

    Private Sub FormNew()
        Me.CmProvider.ReloadData()
        ' Restore is offered only once a CLAIMS_ARCHIVE table exists, meaning at least one archive
        ' run has created it.
        Me.BtRestore.Enabled = Main.DS.CheckIfTableExists("CLAIMS_ARCHIVE", False)
    End Sub

    ''' <summary>
    ''' The order is required. The filters for PAYNADJ, TRANSACT and UBPROCS select rows whose claim
    ''' is no longer in CLAIMS, so they only match after claims have been moved. PAYNADJDETAILS
    ''' likewise depends on PAYNADJ having been moved first. Running a dependent table earlier
    ''' archives none of the rows belonging to this run's claims.
    ''' </summary>
    Private Sub BtArchive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtArchive.Click
        Me.Cursor = Cursors.WaitCursor
        doArchive("claims")
        doArchive("paynadj")
        doArchive("transact")
        doArchive("paynadjdetails")
        doArchive("ubprocs")
        Me.Cursor = Cursors.Default
        MsgBox("Archive process completed")

    End Sub

    ''' <summary>
    ''' Archives one live table. The name is upper-cased, the archive is created or aligned, and
    ''' then a copy is followed by a delete. A missing live table or a failed alignment ends the
    ''' call with a message and moves no rows.
    ''' </summary>
    Private Sub doArchive(ByVal OriginalTable As String)


        OriginalTable = OriginalTable.Trim.ToUpper
        Dim archivetable As String = OriginalTable & "_ARCHIVE"

        If Not CheckTableExist(OriginalTable) Then
            Main.ms("table : " & OriginalTable & " does not exist")
            Exit Sub
        End If
        ' The archive columns are brought in line first, because the INSERT below names the live
        ' columns on both sides, so each of them must also exist in the archive.
        If CheckTableExist(archivetable) Then

            If Not ModiStruTable(OriginalTable, archivetable) Then
                Main.ms("table : " & archivetable & " structure could not be aligned")
                Exit Sub
            End If
        Else
            ' CREATE TABLE ... LIKE copies the live definition, so a new archive needs no
            ' alignment.
            Main.DM.Execute("create table " & archivetable & " LIKE " & OriginalTable.Trim)
        End If


        ' The LEFT JOIN with ca.id IS NULL skips IDs already in the archive, so rerunning after a
        ' partial failure does not duplicate rows. The filter text begins with " and " and uses
        ' alias c, so it extends this WHERE clause. An empty filter copies every remaining row.
        Main.DM.Execute("INSERT INTO " & archivetable & " ( " & Main.DS.GetTableColumnsCommaSeparated(OriginalTable, "") & " )  " &
               "SELECT " & Main.DS.GetTableColumnsCommaSeparated(OriginalTable, "C.") & " FROM " & OriginalTable & " c " &
               " LEFT JOIN " & archivetable & " ca ON (ca.id = c.id ) " &
               " WHERE ca.id IS NULL " & GetTableFilter(OriginalTable))


        ' This deletes every live row whose ID appears in the archive, including rows copied by
        ' earlier runs, not just the rows inserted above.
        Main.DM.Execute("DELETE FROM " & OriginalTable & " WHERE ID IN ( SELECT ID FROM " & archivetable & " ) ")


    End Sub

    ''' <summary>
    ''' Returns an extra WHERE fragment for doArchive's query, or an empty string for tables not
    ''' listed.
    ''' </summary>
    Private Function GetTableFilter(ByVal table As String) As String
        GetTableFilter = ""

        Select Case table.Trim.ToUpper
            Case "CLAIMS"
                ' Example: provider 12 and a cut-off date in TxDoS give zero-balance claims with
                ' dos on or before that date for rendering provider 12 only. A value of 0 or less
                ' drops the provider condition.
                If CmProvider.Value > 0 Then
                    GetTableFilter = " and ( c.balance = 0 and c.dos <= " & Main.DtoC(Me.TxDoS.Value) & " and C.IDRENDPROV = " & CmProvider.Value.ToString & " ) "
                Else
                    GetTableFilter = " and ( c.balance = 0 and c.dos <= " & Main.DtoC(Me.TxDoS.Value) & " ) "
                End If
            ' These select orphans: rows whose IDCLAIMS no longer exists in CLAIMS, which includes
            ' the claims just moved to the archive.
            Case "PAYNADJ", "TRANSACT", "UBPROCS"
                GetTableFilter = " and C.IDCLAIMS NOT IN ( SELECT ID FROM CLAIMS ) "

            Case "PAYNADJDETAILS"
                GetTableFilter = " and C.IDPAYNADJ NOT IN ( SELECT ID FROM PAYNADJ ) "

        End Select

    End Function

    Private Function CheckTableExist(ByVal table As String) As Boolean
        CheckTableExist = Main.DS.CheckIfTableExists(table, True)
    End Function

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Makes the archive's columns match the live table and returns False on the first statement
    ''' that fails. It also returns False when the archive or its structure is missing. It returns
    ''' True when every column is already OK or no statement fails.
    ''' </summary>
    Private Function ModiStruTable(ByVal OriginalTable As String, ByVal ArchiveTable As String) As Boolean

        If Not CheckTableExist(ArchiveTable) Then
            Return False
        End If

        Dim ARDB As DataSet = Main.DS.GetTableStructure(ArchiveTable.Trim.ToUpper)
        If ARDB Is Nothing Then Return False


        Dim NDB As DataSet = Main.DS.GetTableStructure(OriginalTable.Trim.ToUpper)

        Main.DS._CompareStructures(ARDB, NDB)

        Dim sqlF As String = ""

        Dim xnr As Integer = NDB.Tables(0).Rows.Count
        Dim rcx As Integer

        Dim wQs As String

        Dim wfld As String
        Dim wtipo As String
        Dim wlen As Integer
        Dim wq4 As Integer
        Dim expQ As Boolean


        ' b starts True so that a table needing no changes reports success.
        Dim b As Boolean = True
        For rcx = 0 To xnr - 1
            expQ = True
            wQs = CStr(NDB.Tables(0).Rows(rcx)("STATUS")).Trim

            wfld = CStr(NDB.Tables(0).Rows(rcx)("FIELDNAME")).Trim
            wtipo = CStr(NDB.Tables(0).Rows(rcx)("FIELDTYPE")).Trim
            wlen = NDB.Tables(0).Rows(rcx)("FIELDLEN")
            wq4 = NDB.Tables(0).Rows(rcx)("FIELDDEC")
            ' Numeric type N adjusts the length before it is used in the generic type(length) form
            ' below. Length 10 with 0 decimals becomes 9. Length 12 with 2 decimals becomes 10.
            ' Length 10 with 3 decimals gives 7, which is then raised to 9.
            If wtipo = "N" Then
                If wq4 = 0 Then
                    wlen = wlen - 1
                Else
                    wlen = wlen - wq4
                    If wlen = 7 And wq4 = 3 Then
                        wlen = 9
                    End If
                End If
            End If

            Select Case wQs
                Case SC_NEW
                    ' DECIMAL columns get (length,decimals). The date, time and TEXT types take no
                    ' length. All other types get (length). Every column is declared NULL so
                    ' existing archive rows can accept it.
                    If wtipo = "DECIMAL" Then
                        sqlF = "alter table " & ArchiveTable & " add column " & wfld & _
                                " " & wtipo & "(" & Trim(wlen.ToString) & "," & Trim(wq4.ToString) & ")" & " NULL"
                    Else
                        If wtipo = "DATE" Or wtipo = "DATETIME" Or wtipo = "TIMESTAMP" Or wtipo = "TIME" Or wtipo = "TEXT" Then
                            sqlF = "alter table " & ArchiveTable & " add column " & wfld & _
                                " " & wtipo & " NULL"
                        Else

                            sqlF = "alter table " & ArchiveTable & " add column " & wfld & _
                            " " & wtipo & "(" & Trim(wlen.ToString) & ")" & " NULL"

                        End If
                    End If
                ' An OLD column is dropped, so any archived data in that column is lost.
                Case SC_OLD
                    sqlF = "alter table " & ArchiveTable & " drop column " & wfld
                ' CHANGE COLUMN keeps the same name and redefines the column to match the live
                ' length or type. BADTYPE builds exactly the same statements.
                Case SC_BADLEN
                    If wtipo = "DECIMAL" Then
                        sqlF = "alter table " & ArchiveTable & " change column " & _
                            wfld & " " & wfld & _
                                " " & wtipo & "(" & Trim(wlen.ToString) & "," & Trim(wq4.ToString) & ")" & " NULL"
                    Else
                        If wtipo = "DATE" Or wtipo = "DATETIME" Or wtipo = "TIMESTAMP" Or wtipo = "TIME" Or wtipo = "TEXT" Then
                            sqlF = "alter table " & ArchiveTable & " change column " & _
                            wfld & " " & wfld & _
                                " " & wtipo & " NULL"
                        Else
                            sqlF = "alter table " & ArchiveTable & " change column " & _
                            wfld & " " & wfld & _
                                " " & wtipo & "(" & Trim(wlen.ToString) & ")" & " NULL"
                        End If
                    End If
                Case SC_BADTYPE
                    If wtipo = "DECIMAL" Then
                        sqlF = "alter table " & ArchiveTable & " change column " & _
                            wfld & " " & wfld & _
                                " " & wtipo & "(" & Trim(wlen.ToString) & "," & Trim(wq4.ToString) & ")" & " NULL"
                    Else
                        If wtipo = "DATE" Or wtipo = "DATETIME" Or wtipo = "TIMESTAMP" Or wtipo = "TIME" Or wtipo = "TEXT" Then
                            sqlF = "alter table " & ArchiveTable & " change column " & _
                            wfld & " " & wfld & _
                                " " & wtipo & " NULL"
                        Else
                            sqlF = "alter table " & ArchiveTable & " change column " & _
                            wfld & " " & wfld & _
                                " " & wtipo & "(" & Trim(wlen.ToString) & ")" & " NULL"
                        End If
                    End If
                Case SC_OK
                    expQ = False
                ' An unrecognised status only shows an Er399 message with the status text. It runs
                ' no SQL and does not stop the loop.
                Case Else
                    expQ = False

                    Main.ms("Er399:" & wQs)
            End Select
            If expQ Then
                b = Main.DS.ExecExclusively(sqlF)
                If b Then
                    ' A newly added column is NULL in every existing archive row, so it is filled
                    ' with a per-type default. For example, DECIMAL and the integer types get 0,
                    ' VARCHAR gets '', and DATE gets '1899-12-30'. Types not listed are set to
                    ' NULL.
                    If wQs = SC_NEW Then
                        Dim dflt As String = ""
                        Select Case wtipo
                            Case "DECIMAL"
                                dflt = "0"
                            Case "VARCHAR", "CHAR"
                                dflt = "''"
                            Case "BIT", "TINYINT"
                                dflt = "0"
                            Case "DATE"
                                dflt = "'1899-12-30'"
                            Case "DATETIME"
                                dflt = """"""
                            Case "TIME"
                                dflt = """"""
                            Case "TIMESTAMP"
                                dflt = """"""
                            Case "INT", "BIGINT", "SMALLINT", "MEDIUMINT", "FLOAT", "DOUBLE"
                                dflt = "0"
                            Case "TEXT"
                                dflt = "''"
                            Case Else
                                dflt = "NULL"
                        End Select

                        sqlF = "update " & ArchiveTable & " set " & wfld & " = " & dflt
                        b = Main.DS.ExecExclusively(sqlF)
                    End If
                End If
            End If

            ' The first failed ALTER or UPDATE stops processing of the remaining columns. The
            ' caller then sees False.
            If Not b Then Exit For

        Next

        Return b

    End Function

    ''' <summary>
    ''' Restore runs only when the dialog returns OK and either rows are selected or restore-all is
    ''' checked. The cursor reset and Dispose run on every path.
    ''' </summary>
    Private Sub BtRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtRestore.Click
        Dim formrestore As New FrRestoreArchive
        If formrestore.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor

            ' The selected grid rows are mapped to formrestore.dv by row index to read each ID.
            ' Example: selected IDs 15 and 22 build "15,22".
            Dim cs As Integer = formrestore.GridClaims.Rows.GetRowCount(DataGridViewElementStates.Selected)

            If cs > 0 Or formrestore.ChIsRestoreAllData.Checked Then

                Dim sb As New System.Text.StringBuilder
                Dim I As Integer
                For I = 0 To cs - 1
                    sb.Append(formrestore.dv(formrestore.GridClaims.SelectedRows(I).Index)("ID").ToString)
                    If I < (cs - 1) Then
                        sb.Append(",")
                    End If

                Next

                ' The restore inserts list the live table's columns on both sides, so the archives
                ' are aligned or created first.
                CheckStruOnRestore()

                ' Restore-all takes precedence over any selection.
                If formrestore.ChIsRestoreAllData.Checked Then
                    RestoreData()
                    MsgBox("ALL DATA Restore Process Completed")
                Else
                    If sb.Length > 0 Then
                        RestoreData(sb.ToString)
                        MsgBox("Data Restore Process Completed")
                    End If
                End If

            End If
        End If
        Me.Cursor = Cursors.Default
        formrestore.Dispose()
    End Sub

    ''' <summary>
    ''' Applies doArchive's align-or-create step to all five archives. The results of ModiStruTable
    ''' are not checked here, so the restore goes ahead either way.
    ''' </summary>
    Private Sub CheckStruOnRestore()
        If CheckTableExist("CLAIMS_ARCHIVE") Then
            ModiStruTable("CLAIMS", "CLAIMS_ARCHIVE")
        Else
            Main.DM.Execute("create table CLAIMS_ARCHIVE LIKE CLAIMS")
        End If
        If CheckTableExist("PAYNADJ_ARCHIVE") Then
            ModiStruTable("PAYNADJ", "PAYNADJ_ARCHIVE")
        Else
            Main.DM.Execute("create table PAYNADJ_ARCHIVE LIKE PAYNADJ")
        End If
        If CheckTableExist("PAYNADJDETAILS_ARCHIVE") Then
            ModiStruTable("PAYNADJDETAILS", "PAYNADJDETAILS_ARCHIVE")
        Else
            Main.DM.Execute("create table PAYNADJDETAILS_ARCHIVE LIKE PAYNADJDETAILS")
        End If
        If CheckTableExist("TRANSACT_ARCHIVE") Then
            ModiStruTable("TRANSACT", "TRANSACT_ARCHIVE")
        Else
            Main.DM.Execute("create table TRANSACT_ARCHIVE LIKE TRANSACT")
        End If
        If CheckTableExist("UBPROCS_ARCHIVE") Then
            ModiStruTable("UBPROCS", "UBPROCS_ARCHIVE")
        Else
            Main.DM.Execute("create table UBPROCS_ARCHIVE LIKE UBPROCS")
        End If

    End Sub

    ''' <summary>
    ''' The third argument is inserted verbatim inside IN ( ). It may be a literal ID list or a
    ''' SELECT subquery. Rows whose ID is already in the target are skipped.
    ''' </summary>
    Private Function GetRestoreSQL(ByVal sourceTable As String, ByVal targetTable As String, ByVal idClaims As String) As String
        Return "INSERT INTO " & targetTable & " ( " & Main.DS.GetTableColumnsCommaSeparated(targetTable, "") & " )  " &
                   "SELECT " & Main.DS.GetTableColumnsCommaSeparated(targetTable, "C.") & " FROM " & sourceTable & " c " &
                   " LEFT JOIN " & targetTable & " ca ON (ca.id = c.id ) " &
                   " WHERE C.ID IN ( " & idClaims & " ) AND ca.id IS NULL "

    End Function
    ''' <summary>
    ''' Same as the overload above, but copies every archived row not already in the target.
    ''' </summary>
    Private Function GetRestoreSQL(ByVal sourceTable As String, ByVal targetTable As String) As String
        Return "INSERT INTO " & targetTable & " ( " & Main.DS.GetTableColumnsCommaSeparated(targetTable, "") & " )  " &
                   "SELECT " & Main.DS.GetTableColumnsCommaSeparated(targetTable, "C.") & " FROM " & sourceTable & " c " &
                   " LEFT JOIN " & targetTable & " ca ON (ca.id = c.id ) " &
                   " WHERE ca.id IS NULL "

    End Function
    ''' <summary>
    ''' idClaims is a comma-separated ID list placed directly inside IN ( ); claims are matched on
    ''' their ID, and dependent rows through IDCLAIMS or, for PAYNADJDETAILS, IDPAYNADJ.
    ''' </summary>
    Private Sub RestoreData(ByVal idClaims As String)

        Dim sql1 As String = GetRestoreSQL("CLAIMS_ARCHIVE", "CLAIMS", idClaims)
        ' The subquery text is reused both for the details restore and for the details delete. It
        ' reads PAYNADJ_ARCHIVE, so it only works while the payment rows are still archived.
        Dim payIds As String = "SELECT ID FROM PAYNADJ_ARCHIVE WHERE IDCLAIMS IN (" & idClaims & ")"
        Dim sql2 As String = GetRestoreSQL("PAYNADJ_ARCHIVE", "PAYNADJ", payIds)
        Dim sql3 As String = GetRestoreSQL("PAYNADJDETAILS_ARCHIVE", "PAYNADJDETAILS", "SELECT ID FROM PAYNADJDETAILS_ARCHIVE WHERE IDPAYNADJ IN (" & payIds & ")")
        Dim sql4 As String = GetRestoreSQL("TRANSACT_ARCHIVE", "TRANSACT", "SELECT ID FROM TRANSACT_ARCHIVE WHERE IDCLAIMS IN (" & idClaims & ")")
        Dim sql5 As String = GetRestoreSQL("UBPROCS_ARCHIVE", "UBPROCS", "SELECT ID FROM UBPROCS_ARCHIVE WHERE IDCLAIMS IN (" & idClaims & ")")
        ' All inserts run before any delete, because the subqueries read from the archive tables.
        Main.DM.Execute(sql1)
        Main.DM.Execute(sql2)
        Main.DM.Execute(sql3)
        Main.DM.Execute(sql4)
        Main.DM.Execute(sql5)
        Main.DM.Execute("DELETE FROM CLAIMS_ARCHIVE WHERE ID IN (" & idClaims & ")")
        ' PAYNADJDETAILS_ARCHIVE is cleared before PAYNADJ_ARCHIVE, since payIds looks up payments
        ' there. Deleting the payments first would make it find none, and the details would stay
        ' in the archive.
        Main.DM.Execute("DELETE FROM PAYNADJDETAILS_ARCHIVE WHERE IDPAYNADJ IN (" & payIds & ")")
        Main.DM.Execute("DELETE FROM PAYNADJ_ARCHIVE WHERE IDCLAIMS IN (" & idClaims & ")")
        Main.DM.Execute("DELETE FROM TRANSACT_ARCHIVE WHERE IDCLAIMS IN (" & idClaims & ")")
        Main.DM.Execute("DELETE FROM UBPROCS_ARCHIVE WHERE IDCLAIMS IN (" & idClaims & ")")


    End Sub

    ''' <summary>
    ''' Moves every archived row back to its live table, then empties all five archives.
    ''' </summary>
    Private Sub RestoreData()

        Dim sql1 As String = GetRestoreSQL("CLAIMS_ARCHIVE", "CLAIMS")
        Dim sql2 As String = GetRestoreSQL("PAYNADJ_ARCHIVE", "PAYNADJ")
        Dim sql3 As String = GetRestoreSQL("PAYNADJDETAILS_ARCHIVE", "PAYNADJDETAILS")
        Dim sql4 As String = GetRestoreSQL("TRANSACT_ARCHIVE", "TRANSACT")
        Dim sql5 As String = GetRestoreSQL("UBPROCS_ARCHIVE", "UBPROCS")
        Main.DM.Execute(sql1)
        Main.DM.Execute(sql2)
        Main.DM.Execute(sql3)
        Main.DM.Execute(sql4)
        Main.DM.Execute(sql5)
        ' Rows skipped above because their ID was already live are also deleted from the archive
        ' here.
        Main.DM.Execute("DELETE FROM CLAIMS_ARCHIVE ")
        Main.DM.Execute("DELETE FROM PAYNADJ_ARCHIVE ")
        Main.DM.Execute("DELETE FROM PAYNADJDETAILS_ARCHIVE ")
        Main.DM.Execute("DELETE FROM TRANSACT_ARCHIVE ")
        Main.DM.Execute("DELETE FROM UBPROCS_ARCHIVE ")


    End Sub

End Class
