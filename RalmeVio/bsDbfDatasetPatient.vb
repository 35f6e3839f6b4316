' Reads and writes patient records split across two tables, PATIENT1 and PATIENT2, which share one
' ID per patient, and keeps an optional in-memory DataSet of the joined rows in step with deletes
' and inserts. Single-row reads query the database directly through DM's connection, while
' Dataset1 is filled only when SetPrimaryKey calls _LoadFullDataset. SaveRowById and DeleteRowById
' write both tables in a fixed order, PATIENT1 first, then patch Dataset1 if it exists. The
' remaining helpers build display names, resolve IDs from a PAN or a claim, pick insurer rows,
' look up fee rates and renumber PANs.
Imports MySql.Data.MySqlClient
Public Class bsDbfDatasetPatient
#Region "Vars"
    ''' <summary>
    ''' Nothing until _LoadFullDataset runs, which is why DeleteRowById and SaveRowById check for
    ''' Nothing before touching it and SetPrimaryKey loads it first.
    ''' </summary>
    Public Dataset1 As DataSet

    ''' <summary>
    ''' Set only by _LoadFullDataset; SetPrimaryKey loads the dataset only while this is False.
    ''' </summary>
    Private IsLoaded As Boolean = False
    ''' <summary>
    ''' Used for the Dataset1 table name and for the blank-row templates in GetRowById1 and
    ''' GetRowById2; the other queries name PATIENT1 and PATIENT2 literally, so changing these does
    ''' not redirect them.
    ''' </summary>
    Public Table1Name As String = "PATIENT1"
    Public Table2Name As String = "PATIENT2"
#End Region
  
#Region "DB manipulation"
    ''' <summary>
    ''' Runs the PATIENT1 delete and then the PATIENT2 delete as two separate commands, then drops
    ''' matching cached rows; it returns True whenever no exception is thrown, even when no row had
    ''' that ID.
    ''' </summary>
    Public Function DeleteRowById(ByVal CurId As Integer) As Boolean
        Dim sSQL As String = "delete from PATIENT1 where ID=" & Trim(CurId.ToString)
        Dim cmd As New MySqlCommand(sSQL, DM.GetConnection())
        cmd.ExecuteNonQuery()
        sSQL = "delete from PATIENT2 where ID=" & Trim(CurId.ToString)
        Dim cmd2 As New MySqlCommand(sSQL, DM.GetConnection())
        cmd2.ExecuteNonQuery()

        ' With no cache loaded there is nothing to keep in step, so the two database deletes alone
        ' count as success.
        If Dataset1 Is Nothing Then
            Return True
        End If

        ' Every cached row found with this ID, scanning backward, is removed.
        For i As Integer = Dataset1.Tables(0).Rows.Count - 1 To 0 Step -1
            ' Backward order matters because RemoveAt shifts later rows down; a forward loop would
            ' skip the row that follows each removal.
            If CInt(Dataset1.Tables(0).Rows(i)("ID")) = CurId Then
                Dataset1.Tables(0).Rows.RemoveAt(i)
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' Returns the ID of the alphabetically first MARITAL row whose NAME starts with sName, or 0
    ''' for blank input or no match; for example "M" returns whichever M-name sorts first.
    ''' </summary>
    Public Function GetMaritalStatusIdByName(ByVal sName As String) As Integer
        GetMaritalStatusIdByName = 0
        If sName.Trim.Length = 0 Then Exit Function
        ' EscapeString stops quotes in sName from ending the literal, and the trailing % turns the
        ' LIKE into a prefix match.
        Dim rw As DataRow = DM.GetFirstRow("MARITAL WHERE NAME" & " LIKE '" & MySqlHelper.EscapeString(sName) & "%' ORDER BY NAME")
        If Not rw Is Nothing Then
            Return CInt(rw("ID"))
        End If
    End Function
    ''' <summary>
    ''' Returns 1 Jan 1900 when no PATIENT1 row exists, but Id 0 reads the blank template row from
    ''' GetRowById1 rather than hitting that marker; CDate throws if the column holds DBNull.
    ''' </summary>
    Public Function GetFieldDateById(Id As Integer, sField As String) As Date
        Dim rw As DataRow = GetRowById1(Id)
        If rw Is Nothing Then Return #1/1/1900#
        Dim result As Date = CDate(rw(sField))
        rw = Nothing
        Return result
    End Function
    ''' <summary>
    ''' Same lookup as GetFieldDateById but as text, with "???" as the not-found marker and the same
    ''' Id 0 template behaviour.
    ''' </summary>
    Public Function GetFieldStringById(Id As Integer, sField As String) As String
        Dim rw As DataRow = GetRowById1(Id)
        If rw Is Nothing Then Return "???"
        Dim result As String = CStr(rw(sField))
        rw = Nothing
        Return result
    End Function
    ''' <summary>
    ''' Queries PATIENT1 itself instead of using GetRowById1, so there is no blank-template case; a
    ''' missing row yields a message containing the ID rather than an empty string.
    ''' </summary>
    Public Function GetFullName(ByVal IdPatient As Integer) As String
        Dim dv As DataView = DM.GetData("SELECT * FROM patient1 where ID = " & IdPatient)
        Dim rw As DataRow = Nothing
        If Not dv Is Nothing AndAlso dv.Count > 0 Then rw = dv(0).Row

        If rw Is Nothing Then Return "Cannot find patient, ID:" & IdPatient.ToString
        Return GetFullName(rw)
    End Function
    ''' <summary>
    ''' Nothing gives an empty string; otherwise the trimmed LASTNAME and FIRSTNAME go to the string
    ''' overload.
    ''' </summary>
    Public Function GetFullName(ByVal rw As DataRow) As String
        If rw Is Nothing Then Return ""

        Dim sLastName As String = CStr(rw("LASTNAME")).Trim
        Dim sFirstName As String = CStr(rw("FIRSTNAME")).Trim

        Return GetFullName(sLastName, sFirstName)
    End Function
    ''' <summary>
    ''' Works like the DataRow overload but has no Nothing check.
    ''' </summary>
    Public Function GetFullName(ByVal rw As DataRowView) As String
        Dim sLastName As String = CStr(rw("LASTNAME")).Trim
        Dim sFirstName As String = CStr(rw("FIRSTNAME")).Trim

        Return GetFullName(sLastName, sFirstName)
    End Function
    ''' <summary>
    ''' Gives "Last, First" when both parts are non-empty, otherwise whichever one is present, else
    ''' "". Example: ("Smith", "") gives "Smith" and ("", "Ann") gives "Ann". Lengths are tested
    ''' before trimming, so a part made only of spaces counts as present; the row overloads trim
    ''' beforehand.
    ''' </summary>
    Public Function GetFullName(ByVal sLastName As String, ByVal sFirstName As String) As String
        If sLastName.Length > 0 Then
            If sFirstName.Length > 0 Then
                Return sLastName.Trim & ", " & sFirstName.Trim
            Else
                Return sLastName
            End If
        ElseIf sFirstName.Length > 0 Then
            Return sFirstName
        End If

        Return ""
    End Function
    ''' <summary>
    ''' Returns 0 when no PATIENT1 row has exactly this PAN; ORDER BY ID puts the lowest ID first
    ''' when several rows share the PAN.
    ''' </summary>
    Public Function GetIdByPAN(ByVal PAN As String) As Integer
        Dim rw As DataRow = DM.GetFirstRow("PATIENT1 WHERE PAN='" & MySqlHelper.EscapeString(PAN) & "' ORDER BY ID")
        If rw Is Nothing Then Return 0
        Return rw("ID")
    End Function
    Public Function GetIdByIdClaim(ByVal IdClaim As Integer) As Integer
        'NO DM.Claims here, circular link
        Dim rw As DataRow = DM.GetFirstRow("CLAIMS WHERE ID=" & IdClaim.ToString & " ORDER BY ID")
        ' An unknown claim gives 0, the same value used elsewhere here for "no patient".
        If rw Is Nothing Then Return 0
        Return rw("IDPATIENT")
    End Function
    ''' <summary>
    ''' Follows the patient's PRIMARY insurance-detail row to its IDINSUR and returns that INSUR
    ''' row, or Nothing when there is no detail row or its IDINSUR is not positive.
    ''' </summary>
    Public Function GetPrimaryInsurById(ByVal IdPatient As Integer) As DataRow
        Dim rwInsDet As DataRow = DM.GetInsDetRowByType(IdPatient, PRIMARY)
        Dim IdInsurPrimary As Integer = 0
        Dim rwInsur As DataRow = Nothing
        If Not rwInsDet Is Nothing Then IdInsurPrimary = rwInsDet("IDINSUR")
        If IdInsurPrimary > 0 Then rwInsur = DM.Insur.GetRowById2(IdInsurPrimary)
        Return rwInsur
    End Function
    ''' <summary>
    ''' Same chain as GetPrimaryInsurById, for the SECONDARY detail row.
    ''' </summary>
    Public Function GetSecondaryInsurById(ByVal IdPatient As Integer) As DataRow
        Dim rwInsDet As DataRow = DM.GetInsDetRowByType(IdPatient, SECONDARY)
        Dim IdInsurPrimary As Integer = 0
        Dim rwInsur As DataRow = Nothing
        If Not rwInsDet Is Nothing Then IdInsurPrimary = rwInsDet("IDINSUR")
        If IdInsurPrimary > 0 Then rwInsur = DM.Insur.GetRowById2(IdInsurPrimary)
        Return rwInsur
    End Function
    ''' <summary>
    ''' Same chain as GetPrimaryInsurById, for the TERTIARY detail row.
    ''' </summary>
    Public Function GetTertiaryInsurById(ByVal IdPatient As Integer) As DataRow
        Dim rwInsDet As DataRow = DM.GetInsDetRowByType(IdPatient, TERTIARY)
        Dim IdInsurPrimary As Integer = 0
        Dim rwInsur As DataRow = Nothing
        If Not rwInsDet Is Nothing Then IdInsurPrimary = rwInsDet("IDINSUR")
        If IdInsurPrimary > 0 Then rwInsur = DM.Insur.GetRowById2(IdInsurPrimary)
        Return rwInsur
    End Function
    ''' <summary>
    ''' Returns the claim's own IDINSUR insurer only when the claim's IDINSURDET differs from
    ''' IDINSURPRI; for example 8 against 7 looks up IDINSUR, while 7 against 7 returns Nothing, as
    ''' do a missing claim or insurer row.
    ''' </summary>
    Public Function GetIndependentInsurById(ByVal IdClaim As Integer) As DataRow
        Dim cDataRow As DataRow = DM.Claims.GetRowById(IdClaim)
        Dim InsId As Integer = 0

        If cDataRow Is Nothing OrElse CInt(cDataRow("IDINSURDET")) = CInt(cDataRow("IDINSURPRI")) Then
            Return Nothing
        Else
            InsId = CInt(cDataRow("IDINSUR"))
            Dim cRowInsur As DataRow = DM.Insur.GetRowById(InsId)
            If Not cRowInsur Is Nothing Then
                Return cRowInsur
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' ID 0 returns a detached new row shaped like the table, taken from a query that matches
    ''' nothing and reset by DM.ClearFieldsInNewRow, ready for SaveRowById's insert path. Any other
    ''' ID is read into a throwaway DataSet, so the returned row is not the Dataset1 row and editing
    ''' it leaves the cache unchanged. A missing ID gives Nothing.
    ''' </summary>
    Public Function GetRowById1(ByVal CurId As Integer) As DataRow
        If CurId = 0 Then
            GetRowById1 = DM.GetData("SELECT * FROM " & Table1Name & " WHERE FALSE").ToTable().NewRow
            DM.ClearFieldsInNewRow(GetRowById1, Table1Name)
            Exit Function
        End If

        Dim cmd As New MySqlCommand("select * from PATIENT1 where ID=" & Trim(CurId.ToString), DM.GetConnection())
        Dim da As New MySqlDataAdapter
        da.SelectCommand = cmd
        Dim dsRows As New DataSet
        da.Fill(dsRows)
        If dsRows.Tables(0).Rows.Count = 0 Then Return Nothing
        Return dsRows.Tables(0).Rows(0)
    End Function
    ''' <summary>
    ''' PATIENT2 counterpart of GetRowById1; SaveRowById takes one row from each, for the same ID.
    ''' </summary>
    Public Function GetRowById2(ByVal CurId As Integer) As DataRow
        If CurId = 0 Then
            GetRowById2 = DM.GetData("SELECT * FROM " & Table2Name & " WHERE FALSE").ToTable().NewRow
            DM.ClearFieldsInNewRow(GetRowById2, Table2Name)
            Exit Function
        End If

        Dim cmd As New MySqlCommand("select * from PATIENT2 where ID=" & Trim(CurId.ToString), DM.GetConnection())
        Dim da As New MySqlDataAdapter
        da.SelectCommand = cmd
        Dim dsRows As New DataSet
        da.Fill(dsRows)

        If dsRows.Tables(0).Rows.Count = 0 Then Return Nothing
        Return dsRows.Tables(0).Rows(0)
    End Function
    ''' <summary>
    ''' CurId 0 inserts both rows under a new ID from PK.GetNewId; any other value updates both
    ''' tables at CurId. The ID used is returned either way. PATIENT1 is written before PATIENT2 as
    ''' separate commands, so a failure on the second leaves the first already written. ISHL7 is set
    ''' to True on rw1 on both paths.
    ''' </summary>
    Public Function SaveRowById(ByVal rw1 As DataRow, ByVal rw2 As DataRow, ByVal CurId As Integer) As Integer
        rw1("ISHL7") = True
        If CurId = 0 Then
            Dim NewId = PK.GetNewId
            ' Both rows get the same ID, keeping the one-to-one pairing that the PATIENT1/PATIENT2
            ' join and DeleteRowById rely on.
            rw1("ID") = NewId
            rw2("ID") = NewId

            Dim cmd As MySqlCommand = DS.GetInsertCommand("PATIENT1", rw1, NewId, DM.GetConnection())
            SaveLengthTrace.Write("Patient.SaveRowById | PATIENT1 insert start id=" & NewId.ToString())
            ' ExecuteNonQuery runs inside the trace call, so the log records the affected row
            ' count as the command executes.
            SaveLengthTrace.Write("Patient.SaveRowById | PATIENT1 insert rowsAffected=" & cmd.ExecuteNonQuery().ToString())
            cmd = Nothing

            cmd = DS.GetInsertCommand("PATIENT2", rw2, NewId, DM.GetConnection())
            SaveLengthTrace.Write("Patient.SaveRowById | PATIENT2 insert start id=" & NewId.ToString())
            SaveLengthTrace.Write("Patient.SaveRowById | PATIENT2 insert rowsAffected=" & cmd.ExecuteNonQuery().ToString())
            cmd = Nothing

            ' Only inserts reach the cache, and only when it is loaded: a row already owned by
            ' Dataset1's table is added directly, otherwise it is copied with ImportRow because
            ' Rows.Add rejects a row belonging to another table. Updates leave the cache as it
            ' was.
            If Not Dataset1 Is Nothing Then
                If Dataset1.Tables(0) Is rw1.Table Then
                    Dataset1.Tables(0).Rows.Add(rw1)
                Else
                    Dataset1.Tables(0).ImportRow(rw1)
                End If
            End If
            SaveRowById = NewId
        Else
            SaveRowById = CurId
            Dim cmd As MySqlCommand = DS.GetUpdateCommand("PATIENT1", rw1, CurId, DM.GetConnection())
            SaveLengthTrace.Write("Patient.SaveRowById | PATIENT1 update start id=" & CurId.ToString())
            SaveLengthTrace.Write("Patient.SaveRowById | PATIENT1 update rowsAffected=" & cmd.ExecuteNonQuery().ToString())
            cmd = Nothing

            cmd = DS.GetUpdateCommand("PATIENT2", rw2, CurId, DM.GetConnection())
            SaveLengthTrace.Write("Patient.SaveRowById | PATIENT2 update start id=" & CurId.ToString())
            SaveLengthTrace.Write("Patient.SaveRowById | PATIENT2 update rowsAffected=" & cmd.ExecuteNonQuery().ToString())
            cmd = Nothing
        End If
        rw1 = Nothing
        rw2 = Nothing
    End Function
#End Region

#Region "Patch functions"
    ''' <summary>
    ''' Loads the full dataset on first use, then makes ColumnName the primary key of its table;
    ''' returns False only when loading reports failure. Setting PrimaryKey throws if the column
    ''' holds duplicate or null values.
    ''' </summary>
    Public Function SetPrimaryKey(ByVal ColumnName As String) As Boolean
        If Not IsLoaded Then
            If Not _LoadFullDataset() Then Return False
        End If

        Dim PrimaryKeyColumn(0) As DataColumn
        PrimaryKeyColumn(0) = Dataset1.Tables(0).Columns(ColumnName)
        Dataset1.Tables(0).PrimaryKey = PrimaryKeyColumn
        PrimaryKeyColumn = Nothing
        Return True
    End Function
#End Region

    ''' <summary>
    ''' Patients flagged NOINSUR get the RATE of their provider's PHYS row. Otherwise the provider's
    ''' FEE rows are searched for this insurer, falling back to a C_ID_DEFAULT row, and the
    ''' insurer's FEERATE value 1 to 5 selects RATE1 to RATE5, with RATE1 for any other value.
    ''' Returns 0 for patient ID 0, when no fee row fits, or when the insurer row is missing.
    ''' </summary>
    Public Function GetRate(IdPatient As Integer, IdInsur As Integer) As Decimal
        GetRate = 0
        If IdPatient = 0 Then Exit Function

        Dim patientRowDet As DataRow = DM.Patient.GetRowById2(IdPatient)

        Dim IdPhysProv As Integer = patientRowDet("IDPHYSPROV")
        Dim r As DataRow = Nothing, v As DataView, i As Integer, ff As Boolean = False
        If CBool(patientRowDet("NOINSUR")) Then
            Dim Phys = DM.Phys.GetRowById2(IdPhysProv)
            If Not Phys Is Nothing Then GetRate = CDec(Phys("RATE"))
        Else
            v = DM.GetData("select * from FEE where IDPROVIDER=" & IdPhysProv.ToString)
            If v Is Nothing Then Exit Function
            Dim rDefault As DataRow = Nothing
            ' An exact insurer match ends the scan at once and beats a default row seen earlier;
            ' with rows for C_ID_DEFAULT then 12 and IdInsur 12, the second row is used.
            For i = 0 To v.Table.Rows.Count - 1
                r = v.Table.Rows(i)
                If CInt(r("IDINSUR")) = IdInsur Then
                    ff = True
                    Exit For
                ElseIf rDefault Is Nothing AndAlso CInt(r("IDINSUR")) = C_ID_DEFAULT Then
                    rDefault = r
                End If
            Next
            ' Without this fallback r would still point at the last row scanned.
            If Not ff AndAlso Not rDefault Is Nothing Then
                r = rDefault
                ff = True
            End If
            If ff Then
                Dim rwInsur As DataRow = DM.Insur.GetRowById2(IdInsur)
                If Not rwInsur Is Nothing Then
                    Select Case CInt(rwInsur("FEERATE"))
                        Case 1
                            GetRate = CDec(r("RATE1"))
                            Exit Function
                        Case 2
                            GetRate = CDec(r("RATE2"))
                            Exit Function
                        Case 3
                            GetRate = CDec(r("RATE3"))
                            Exit Function
                        Case 4
                            GetRate = CDec(r("RATE4"))
                            Exit Function
                        Case 5
                            GetRate = CDec(r("RATE5"))
                            Exit Function
                        Case Else
                            GetRate = CDec(r("RATE1"))
                            Exit Function
                    End Select
                End If
            End If
        End If

    End Function
  
    ''' <summary>
    ''' Rewrites every PATIENT1.PAN. When SI.IsPAN2 is set, each PAN is an upper-cased prefix from
    ''' the first three letters of LASTNAME and the first two of FIRSTNAME plus a counter per
    ''' prefix, and nNewPan is ignored. Otherwise patients in ID order get consecutive numbers
    ''' starting at nNewPan.
    ''' </summary>
    Public Sub CalcNewPANS(nNewPan As Integer)
        Dim i, id, pan As Integer, v As DataView, r As DataRowView, Name As String

        If SI.IsPAN2 Then
            v = DM.GetData("SELECT ID, UPPER(CONCAT( SUBSTR(LASTNAME,1,3), SUBSTR(FIRSTNAME,1,2))) AS PATNAME FROM PATIENT1 ORDER BY PATNAME,ID")
            Dim CurrentNameText As String = "", NameText As String, NewPan As String
            ' Starting at -1 makes the first row come out as 00 even when its prefix is empty and
            ' therefore equals the initial CurrentNameText.
            Dim CurrentNumber As Integer = -1
            For i = 0 To v.Count - 1
                r = v(i)
                id = r("ID")
                NameText = CStr(r("PATNAME")).Trim

                ' Sorting by PATNAME then ID keeps equal prefixes adjacent, so the counter
                ' restarts per group; ABCDE, ABCDE, ABCDF gives ABCDE00, ABCDE01, ABCDF00.
                If CurrentNameText <> NameText Then
                    CurrentNameText = NameText
                    CurrentNumber = 0
                Else
                    CurrentNumber += 1
                End If

                ' Two digits cover 0 to 99; the 101st patient in a group gets three, as in
                ' ABCDE100.
                If CurrentNumber > 99 Then
                    NewPan = CurrentNameText & CurrentNumber.ToString("D3")
                Else
                    NewPan = CurrentNameText & CurrentNumber.ToString("D2")
                End If

                DM.Execute("update PATIENT1 set PAN=""" & MySqlHelper.EscapeString(NewPan) & """ where ID=" & id.ToString)
            Next
        Else
            pan = nNewPan
            v = DM.GetData("select ID,LASTNAME,FIRSTNAME from PATIENT1 order by ID")
            For i = 0 To v.Count - 1
                id = CInt(v.Item(i)("ID"))
                DM.Execute("update PATIENT1 set PAN=""" & pan.ToString.Trim & """ where ID=" & id.ToString)
                ' After the loop pan is one past the last number assigned and is stored as the
                ' next free PAN; nNewPan 1000 with three patients assigns 1000 to 1002 and stores
                ' 1003.
                pan += 1
            Next
            DM.UpdatePatientNewPan(pan)
        End If
    End Sub

#Region "DB logic"
    ''' <summary>
    ''' Joins PATIENT1 and PATIENT2 on ID and adds the CODE of an active Primary insurer as
    ''' _INSURANCE, limited by SC.GetUserFilterIn on the provider and sorted by last, first and
    ''' middle name. The left joins keep patients with no active primary insurer, who get a null
    ''' _INSURANCE, while a patient with several active Primary detail rows appears once per row. It
    ''' always returns True; query errors surface as exceptions.
    ''' </summary>
    Private Function _LoadFullDataset() As Boolean
        Dim cmd As New MySqlCommand("select PATIENT1.*,PATIENT2.*,PI.CODE AS _INSURANCE from PATIENT1 JOIN PATIENT2 ON PATIENT1.ID=PATIENT2.ID left join INSURDETAILS PINS on PATIENT1.ID=PINS.IDPATIENT and PINS.INSTYPE='Primary' and PINS.ISACTIVE left join INSUR PI on PINS.IDINSUR=PI.ID where PATIENT2.IDPHYSPROV " & SC.GetUserFilterIn() & " order by PATIENT1.LASTNAME, PATIENT1.FIRSTNAME, PATIENT1.MIDDLENAME ", DM.GetConnection())
        Dim da As New MySqlDataAdapter
        da.SelectCommand = cmd
        Dataset1 = New DataSet
        da.Fill(Dataset1)
        ' Other members reach this single result table as Tables(0), so only its name changes
        ' here.
        Dataset1.Tables(0).TableName = Table1Name
        IsLoaded = True
        Return True
    End Function
#End Region

End Class
