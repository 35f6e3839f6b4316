' Reads and writes single rows of insurance, claim, payment, facility and ambulance data, mostly
' by building SQL text, running it through the shared query helpers and returning the first row,
' or Nothing when the result is empty. Insurance lookups form a chain from the patient to the
' active INSURDETAILS row of a given type and then to the INSUR row, whose flags decide how
' billing minutes are rounded. A separate set of methods keeps a cooperative record lock: a random
' NLOCK token is written into PATIENT1 or SCHEDPAT and later cleared, either for one ID or for
' every row at once. Audit rows are stamped with the current date, time and user login, and rows
' older than a configured number of days can be pruned.
Imports System.Data.SqlTypes
Imports System.Math
Imports MySql.Data.MySqlClient
Imports RalmeVio.Classes

Partial Friend Class DataManager

#Region "Table classes: custom"



    ' return true for 2+ minutes increment for billing time (for units calculation and NES)
    ' else return false for all other increments, no 2+ min rounding
    Friend Function GetRoundMinutes2Up(ByVal nPatientID As Integer, ByVal IsClacUnits As Boolean) As Boolean

        ' this is the function to find what rounding to use
        Dim rwPatient As DataRow = Main.DM.Patient.GetRowById2(nPatientID)

        ' first we have to find out what insurance is primary for a patient
        Dim rwPri As DataRow = GetInsDetRowByType(nPatientID, PRIMARY)
        Dim rwSec As DataRow = GetInsDetRowByType(nPatientID, SECONDARY)

        Dim rwIns As DataRow
        Dim nPrimaryID As Integer
        ' A set NOINSUR flag on the patient overrides any primary details row, so nPrimaryID stays
        ' 0 and the no-insurance defaults below apply.
        If rwPatient.Item("NOINSUR") Then
            nPrimaryID = 0
        Else
            If rwPri IsNot Nothing Then
                nPrimaryID = rwPri.Item("IDINSUR")
            Else
                nPrimaryID = 0 ' No primary insurance
            End If
        End If
        If nPrimaryID > 0 Then
            rwIns = Main.DM.Insur.GetRowById2(nPrimaryID)
        Else
            rwIns = Nothing  ' for ID=0 this should be wrong
        End If

        ' next we check the insurance flags and calculate differently this time
        If rwIns Is Nothing Then
            ' With no insurance row the result depends only on the mode: True when not calculating
            ' units, False when calculating units.
            If Not IsClacUnits Then
                Return True ' Default
            Else
                Return False
            End If
        Else  ' There is the insurance in the claim
            If Not IsClacUnits Then
                ' The two flags have opposite senses: in the non-units path a set CALCANESM gives
                ' False, while in the units path a set CALCUNITS gives True. Example: an insurance
                ' with CALCANESM=True and CALCUNITS=False returns False for both IsClacUnits=False
                ' and IsClacUnits=True.
                If rwIns.Item("CALCANESM") Then
                    Return False
                Else
                    Return True ' others
                End If
            Else
                If rwIns.Item("CALCUNITS") Then
                    Return True ' others
                Else
                    Return False
                End If
            End If
        End If

    End Function

    ' function return first row from a table
    ' if table is emply return Nothing
    Friend Function GetFirstRow(ByVal sTableName As String) As DataRow

        ' The table name goes straight into the SQL text, and LIMIT 1 fetches at most one row;
        ' with no ORDER BY, which row comes first is up to the database.
        Dim dv As DataView = GetData("select * from " & sTableName & " LIMIT 1")
        If dv.Count < 1 Then
            Return Nothing
        Else
            ' The DataRow of the underlying table is returned rather than a DataRowView; clearing
            ' dv only drops the local reference.
            Dim row As DataRow = dv.Table.Rows(0)
            dv = Nothing
            Return row
        End If

    End Function

    Friend Function GetInsDetRowByType(ByVal PId As Integer, ByVal InsType As Integer) As DataRow
        ' returns the insuredetails row
        Dim sTp As String = ""
        ' Maps the numeric type constant to the text stored in INSTYPE; any value other than the
        ' three named constants falls to INDEPENDENT, so 99 gives "INDEPENDENT".
        Select Case InsType

            Case PRIMARY
                sTp = "PRIMARY"

            Case SECONDARY
                sTp = "SECONDARY"

            Case TERTIARY
                sTp = "TERTIARY"

            Case Else  'INDEPENDENT
                sTp = "INDEPENDENT"

        End Select

        ' Only active rows match. If a patient has several active rows of one type, the first one
        ' the query returns is used, because there is no ORDER BY. trim(upper()) is applied to the
        ' literal, not to the column.
        Dim dv As DataView = GetData("select * from INSURDETAILS where IDPATIENT= " & PId.ToString & " and  INSTYPE=trim(upper('" & sTp & "')) and ISACTIVE")
        If dv.Count < 1 Then
            Return Nothing
        Else
            Dim row As DataRow = dv.Table.Rows(0)
            dv = Nothing
            Return row
        End If

    End Function

    ''' <summary>
    ''' Unlike GetInsDetRowByType, this lookup has no ISACTIVE filter, so inactive details rows are
    ''' returned as well.
    ''' </summary>
    Friend Function GetInsDetRowById(ByVal Id As Integer) As DataRow
        ' returns the insuredetails row
        Dim dv As DataView = GetData("select * from INSURDETAILS where ID= " & Id.ToString)
        If dv.Count < 1 Then
            Return Nothing
        Else
            Dim row As DataRow = dv.Table.Rows(0)
            dv = Nothing
            Return row
        End If

    End Function

    ' return INSUR row by link from claim
    ' if no claim return nothing
    Friend Function GetInsRowByTypeAll(rwClaim As DataRow, InsType As Integer) As DataRow
        Dim ID As Integer = 0

        ' Each case reads a claim column that holds an INSURDETAILS ID; zero or a negative value
        ' returns Nothing before any query runs. Case Else reads IDINSURDET, the same column as
        ' PRIMARY.
        Select Case InsType

            Case PRIMARY
                ' CInt on a DBNull value throws, so every claim column read here must hold a
                ' number.
                If CInt(rwClaim!IDINSURDET) > 0 Then
                    ID = rwClaim!IDINSURDET
                Else
                    Return Nothing
                End If

            Case SECONDARY
                If CInt(rwClaim!IDINSURSEC) > 0 Then
                    ID = rwClaim!IDINSURSEC
                Else
                    Return Nothing
                End If

            Case TERTIARY
                If CInt(rwClaim!IDINSURTER) > 0 Then
                    ID = rwClaim!IDINSURTER
                Else
                    Return Nothing
                End If

            Case Else  'INDEPENDENT
                If CInt(rwClaim!IDINSURDET) > 0 Then
                    ID = rwClaim!IDINSURDET
                Else
                    Return Nothing
                End If

        End Select

        ' returns the insur row

        Dim rw As DataRow = GetDataRow("SELECT I.* " &
                                " FROM INSURDETAILS IDET " &
                                " INNER JOIN INSUR I ON I.ID = IDET.IDINSUR " &
                                " WHERE IDET.ID = " & ID.ToString & " AND IDET.ISACTIVE")

        If rw Is Nothing Then
            Return Nothing
        Else
            Return rw
        End If

    End Function


    Friend Function GetClaimInsRowById(ByVal IdInsurDet As Integer) As DataRow
        ' returns the insuredetails row
        Dim dv As DataView = GetData("select * from INSURDETAILS where ID= " & IdInsurDet.ToString)
        If dv.Count < 1 Then
            Return Nothing
        Else
            Dim row As DataRow = dv.Table.Rows(0)
            dv = Nothing
            Return row
        End If

    End Function

    ''' <summary>
    ''' Claim columns used: IDINSURPRI, IDINSURSEC and IDINSURTER, with IDINSURDET for any other
    ''' type. There is no zero check and no ISACTIVE filter, so an ID of 0 is still queried and
    ''' simply yields Nothing when no row matches.
    ''' </summary>
    Friend Function GetClaimInsRowByType(rwClaim As DataRow, InsType%) As DataRow
        ' Factory returns current insurance detail row in claim
        Dim dv As DataView
        Select Case InsType
            Case PRIMARY
                dv = Main.DM.GetData("SELECT * FROM INSURDETAILS WHERE ID = " & CInt(rwClaim.Item("IDINSURPRI")))
            Case SECONDARY
                dv = Main.DM.GetData("SELECT * FROM INSURDETAILS WHERE ID = " & CInt(rwClaim.Item("IDINSURSEC")))
            Case TERTIARY
                dv = Main.DM.GetData("SELECT * FROM INSURDETAILS WHERE ID = " & CInt(rwClaim.Item("IDINSURTER")))

            Case Else   'INDEPENDENT
                dv = Main.DM.GetData("SELECT * FROM INSURDETAILS WHERE ID = " & CInt(rwClaim.Item("IDINSURDET")))

        End Select
        If dv.Count < 1 Then
            Return Nothing
        Else
            Dim row As DataRow = dv.Table.Rows(0)
            dv = Nothing
            Return row
        End If
    End Function

    ''' <summary>
    ''' Same column mapping as the DataRow overload, applied after loading the claim row by its ID.
    ''' </summary>
    Friend Function GetClaimInsRowByType(IdClaim As Integer, InsType%) As DataRow
        Dim dv As DataView
        Dim rwClaim As DataRow = Main.DM.Claims.GetRowById(IdClaim)
        Select Case InsType
            Case PRIMARY
                dv = Main.DM.GetData("SELECT * FROM INSURDETAILS WHERE ID = " & CInt(rwClaim.Item("IDINSURPRI")))
            Case SECONDARY
                dv = Main.DM.GetData("SELECT * FROM INSURDETAILS WHERE ID = " & CInt(rwClaim.Item("IDINSURSEC")))
            Case TERTIARY
                dv = Main.DM.GetData("SELECT * FROM INSURDETAILS WHERE ID = " & CInt(rwClaim.Item("IDINSURTER")))

            Case Else   'INDEPENDENT
                dv = Main.DM.GetData("SELECT * FROM INSURDETAILS WHERE ID = " & CInt(rwClaim.Item("IDINSURDET")))

        End Select
        If dv.Count < 1 Then
            Return Nothing
        Else
            Dim row As DataRow = dv.Table.Rows(0)
            dv = Nothing
            Return row
        End If
    End Function

    Friend Function GetInsRowForElectronic(PId As Integer, InsType As String, ClaimInsId As Integer) As DataRow
        ' returns the insuredetails row
        Dim sInsType As String = If(InsType, "").Replace("\", "\\").Replace("'", "''")
        ' Matches on patient, type text and INSUR ID rather than on the details ID, and has no
        ' ISACTIVE filter.
        Dim dv As DataView = GetData("select * from INSURDETAILS where IDPATIENT= " & PId.ToString & " and  INSTYPE='" & sInsType & "' and IDINSUR=" & ClaimInsId.ToString)
        If dv.Count < 1 Then
            Return Nothing
        Else
            Dim row As DataRow = dv.Table.Rows(0)
            dv = Nothing
            Return row
        End If
    End Function

    ''' <summary>
    ''' Returns the last DataRowView in the view's order, so the caller's ORDER BY decides which row
    ''' counts as last; an empty result returns Nothing.
    ''' </summary>
    Friend Function GetLastRow(ByVal cSQLcommand As String) As DataRowView
        Dim rw As DataRowView = Nothing
        Dim dv As DataView = GetData(cSQLcommand)
        If dv.Count < 1 Then
            Return rw
        Else
            rw = dv.Item(dv.Count - 1)
            dv = Nothing
            Return rw
        End If
    End Function

    Friend Function GetRowIndexById(ByVal dv As DataView, ByVal nId As Integer) As Integer

        ' An ID of -1 gives index 0 without searching; an ID that is not found gives -1. Example:
        ' view IDs 7, 9, 12 with nId=9 returns 1, and nId=5 returns -1.
        If nId = -1 Then Return 0

        For nRow As Integer = 0 To dv.Count - 1
            If CInt(dv.Item(nRow).Row.Item("ID")) = nId Then Return nRow
        Next

        Return -1

    End Function

    Friend Function GetClaimAdjustment(ByVal IdClaims As Integer) As Decimal

        ' Only rows with PNBTYPE=3 are summed. SUM over no matching rows still yields one row
        ' holding NULL, which the DBNull branch turns into 0.
        GetClaimAdjustment = 0.0@

        Dim cSQLCmd$ = "select sum(AMOUNT) as SUMADJ from PAYNADJ where IDCLAIMS = " & IdClaims.ToString & " and PNBTYPE=3"
        Dim dv As DataView = Main.DM.GetData(cSQLCmd)
        If dv.Table.Rows.Count = 0 Then
            Return 0.0@
        ElseIf TypeOf dv.Table.Rows(0).Item("SUMADJ") Is DBNull Then
            Return 0.0@
        Else
            GetClaimAdjustment = CDec(dv.Table.Rows(0).Item("SUMADJ"))
        End If


    End Function

    Friend Function GetClaimPaymentsDateLatest(ByVal IdClaim As Integer) As Date

        ' 12/30/1899 is the result when there is no payment. Rows of every PNBTYPE are sorted
        ' ascending by PNBDATE, so the last item holds the latest date.
        GetClaimPaymentsDateLatest = #12/30/1899#
        Dim dv As DataView = GetData("select ID, PNBDATE from PAYNADJ where IDCLAIMS = " & IdClaim.ToString & " order by PNBDATE")
        If dv.Count > 0 Then

            GetClaimPaymentsDateLatest = CDate(dv.Item(dv.Count - 1).Item("PNBDATE"))

        End If

    End Function

    Friend Function GetClaimPaymentsCount(ByVal IdClaim As Integer) As Integer

        ' Counts only rows whose type equals CN_PAYMENT_1, unlike the date lookup above, which
        ' looks at every type.
        Return GetDataCount("select count(ID) from PAYNADJ where IDCLAIMS = " & IdClaim.ToString & " and PNBTYPE=" & CN_PAYMENT_1.ToString)

    End Function

    Friend Function GetSortedDataTable(ByVal dt As DataTable, ByVal sSortField As String) As DataTable

        ' Clone copies the schema without rows; rows are then copied column by column in the
        ' DefaultView order into the new table.
        Dim dtNew As DataTable = dt.Clone()
        Dim row As DataRow
        Dim Column As DataColumn
        Dim dr As DataRowView
        dt.DefaultView.Sort = sSortField
        For i As Integer = 0 To dt.Rows.Count - 1
            dr = dt.DefaultView(i)
            row = dtNew.NewRow()
            For Each Column In dt.Columns
                row(Column.Ordinal) = dr(Column.Ordinal)
            Next Column
            dtNew.Rows.Add(row)
        Next i

        ' Reassigning a ByVal parameter does not change the caller's variable; the sorted copy
        ' reaches the caller only as the return value.
        dt = dtNew
        dt.DefaultView.Sort = ""
        Return dt

    End Function

    Friend Function SetPrimaryKey(ByVal dtFullTable As DataTable, ByVal sColumnName As String) As Boolean

        ' Any exception while setting the key is reported through ShowError and becomes a False
        ' result.
        Try
            Dim col(1) As DataColumn
            col(0) = dtFullTable.Columns(sColumnName)
            dtFullTable.PrimaryKey = col
        Catch
            ShowError("Cannot set primary key!", "DM.SetPrimaryKey")
            Return False
        End Try

        Return True

    End Function

    Friend Function RecordScheduleLock(Cell As SchProvDay.Cell) As Boolean

        RecordScheduleLock = False

        ' A fresh random token marks this lock. It is put on the cell before any save, so it is in
        ' place before the row is written.
        Dim nNewLock As Integer = RL.GetRndInteger(1, 100000)
        If IsDiagLock Then ms("Lock SchP, Id:" & Cell.Id.ToString)

        ' We make Lock and unlock external in components because intermediate lock is possible
        Cell.NLock = nNewLock

        ' this is new schedule cell item
        If Cell.Id = 0 Then
            ' A cell with Id 0 has no SCHEDPAT row yet. The save runs first, and the NLOCK lookup
            ' below relies on Cell.Id holding the new ID afterwards.
            SH.SaveProvTimeCell(Cell, True)
        End If

        ' schedule id exist, we can obtain a lock
        Dim nDBLock As Integer = DM.GetDataFieldInt("select NLOCK from SCHEDPAT where ID=" & Cell.Id.ToString)

        ' The lock is granted when the row is free (0) or already carries this call's token.
        ' Example: a stored NLOCK of 0 gets the token written and returns True; a stored value
        ' from another session shows C_LOCK and returns False.
        If nDBLock = 0 Or nDBLock = Cell.NLock Then
            DM.Execute("update SCHEDPAT set NLOCK=" & Cell.NLock.ToString & " where ID=" & Cell.Id.ToString)
            Return True
        End If

        MsgBox(C_LOCK, MsgBoxStyle.Exclamation, C_ZENTEVEL)
        Return False

    End Function

    ''' <summary>
    ''' Only table 1 (PATIENT1) can be locked here; table 2 and any other code report an error code
    ''' and return False. Schedule cells are locked through RecordScheduleLock instead.
    ''' </summary>
    Friend Function RecordLock(Id As Integer, nTable As Integer) As Boolean

        ' new item, no id, no lock
        If Id < 1 Then
            Main.mse("Er502c")
            Return False
        End If

        RecordLock = False
        Dim nNewLock As Integer = RL.GetRndInteger(1, 100000)

        Select Case nTable

            Case 1

                If IsDiagLock Then ms("Lock Pat1, Id:" & Id.ToString)

                ' patient id exist, we can check if it is locked or obtain a lock
                Dim nDBLock As Integer = DM.GetDataFieldInt("select NLOCK from PATIENT1 where ID=" & Id.ToString)

                ' Any nonzero stored lock blocks, even one written earlier by the same caller,
                ' because the token is new on every call.
                If nDBLock = 0 Then
                    DM.Execute("update PATIENT1 set NLOCK=" & nNewLock.ToString & " where ID=" & Id.ToString)
                    Return True
                End If

                ' After the message, control leaves the Select and the function returns the False
                ' set earlier.
                MsgBox("Record is locked by another user, please try later!", MsgBoxStyle.Exclamation, C_ZENTEVEL)

            Case 2

                Main.mse("Er424")

            Case Else

                Main.mse("Er425")

        End Select

    End Function

    ''' <summary>
    ''' Clears every lock in both tables, whoever holds it.
    ''' </summary>
    Friend Sub RecordUnLockAllTables()

        If IsDiagLock Then ms("Unlock All")
        DM.Execute("update PATIENT1 set NLOCK=0")
        DM.Execute("update SCHEDPAT set NLOCK=0")

    End Sub

    ''' <summary>
    ''' Clears by ID without comparing tokens, so a lock is released no matter which session set it.
    ''' Table codes match RecordLock: 1 is PATIENT1 and 2 is SCHEDPAT.
    ''' </summary>
    Friend Sub RecordUnLock(Id As Integer, nTable As Integer)

        Select Case nTable
            Case 1
                If IsDiagLock Then ms("Unlock Pat1, Id:" & Id.ToString)
                DM.Execute("update PATIENT1 set NLOCK=0 where ID=" & Id.ToString)

            Case 2
                If IsDiagLock Then ms("Unlock SchP, Id:" & Id.ToString)
                DM.Execute("update SCHEDPAT set NLOCK=0 where ID=" & Id.ToString)

            Case Else
                mse("Er427")
        End Select

    End Sub

    Friend Sub SaveAuditTrailData(m As AuditTrailModule, ByVal IdPatient As Integer, SDate As Date, data$, Action$)

        ' we do not need script, OS or _P files. 
        If Not IsUser OrElse IdUser < C_ID_FIRST Then Return

        Try
            ' If the user lookup or any later step throws, the message is shown and no audit row
            ' is saved.
            Dim Login As String = DM.Users.GetRowById(IdUser)!LOGINID

            ' Now we can save change in the AuditTrail
            Dim dtCurrent As Date = Date.Now
            Dim rwAudit As DataRow = DM.AuditTrail.GetNewRow

            rwAudit!DACTION = dtCurrent.Date
            rwAudit!TIME = dtCurrent.TimeOfDay.ToString
            rwAudit!IDPATIENT = IdPatient
            rwAudit!MODULE = GetAuditTrailModuleName(m)
            rwAudit!DATE = SDate
            rwAudit!DATA = data
            rwAudit!USER = Login
            rwAudit!ACTION = Action
            ' The new row reaches the database only through SaveRow; the fields set above are only
            ' filled in on the row beforehand.
            DM.AuditTrail.SaveRow(rwAudit)

        Catch ex As Exception
            Main.ms(ex.Message)
        End Try

    End Sub

    Friend Sub CheckAuditTrail4Clear()
        ' Deletes rows whose DACTION is earlier than today minus AuditTrailDays. With 30 days,
        ' rows dated exactly 30 days ago are kept because the comparison is strict.
        If SI.IsAutoClearAuditTrail Then DM.Execute("delete from AUDITTRAIL where DACTION < " & DtoC(Date.Now.Date.AddDays(-SI.AuditTrailDays)))
    End Sub

    Private Function GetAuditTrailModuleName(m As AuditTrailModule) As String

        ' Turns the enum into the text stored in MODULE; any unlisted value falls back to
        ' "General".
        Select Case m

            Case DataManager.AuditTrailModule.General : Return "General"
            Case DataManager.AuditTrailModule.PaynAdj : Return "Pay & Adj."
            Case DataManager.AuditTrailModule.Schedules : Return "Schedules"
            Case DataManager.AuditTrailModule.PatientData : Return "Patient Data"
            Case DataManager.AuditTrailModule.Claims : Return "Claims"
            Case DataManager.AuditTrailModule.ElectronicBill : Return "Electronic Bill"
            Case DataManager.AuditTrailModule.PaperBill : Return "Paper Bill"
            Case DataManager.AuditTrailModule.Security : Return "Security"
            Case Else : Return "General"

        End Select

    End Function


    ''' <summary>
    ''' Returns a collection holding the matching facility, or an empty collection when the ID is
    ''' not found.
    ''' </summary>
    Friend Function GetFacility(ByVal IdFacility As Integer) As arFacilities

        GetFacility = New arFacilities

        _GetFacility(IdFacility, GetFacility)

    End Function

    Friend Function GetFacilities() As arFacilities

        ' Facilities are added in CODE order, with code and name trimmed.
        GetFacilities = New arFacilities

        Dim cSortField$ = "CODE"
        Dim dv As DataView = Main.DM.GetData("select ID, CODE, FACILITY from FACILITY order by " & cSortField)
        For r As Integer = 0 To dv.Count - 1
            With dv.Item(r)
                Dim ID As Integer = CInt(.Item("ID"))
                GetFacilities.AddFacility(CInt(.Item("ID")), CStr(.Item("CODE")).Trim, CStr(.Item("FACILITY")).Trim)
            End With
        Next

        ' The values have already been copied into the collection, so the fetched table is cleared
        ' and the view disposed.
        dv.Table.Clear() : dv.Dispose() : dv = Nothing

    End Function


    ''' <summary>
    ''' Facilities is ByRef but is only changed through AddFacility, so the caller's collection
    ''' gains entries rather than being replaced.
    ''' </summary>
    Private Sub _GetFacility(ByVal IdFacility As Integer, ByRef Facilities As arFacilities)

        ' Fills primary array of facilities with full data
        Dim dv As DataView = Main.DM.GetData("select ID, CODE, FACILITY from FACILITY where ID=" & IdFacility.ToString)
        For r As Integer = 0 To dv.Count - 1
            With dv.Item(r)
                Facilities.AddFacility(CInt(.Item("ID")), CStr(.Item("CODE")).Trim, CStr(.Item("FACILITY")).Trim)
            End With
        Next

        dv.Table.Clear() : dv.Dispose() : dv = Nothing

    End Sub


    ' Ambulance Data
    ' ----
    ' get row of ClaimsAmbulance as data object
    Friend Function GetClaimAmbulanceData(ByVal nIdClaim As Integer) As ClaimAmbulance

        ' A claim ID of 0 returns Nothing without a query, and a claim with no CLAIMSAMBULANCE row
        ' also returns Nothing.
        GetClaimAmbulanceData = Nothing

        Dim oClaimAmbulance As ClaimAmbulance = Nothing

        If nIdClaim = 0 Then Return Nothing

        ' IDPATIENT comes from the joined CLAIMS row. Each CInt, CDec, CStr or CBool below throws
        ' if its column holds DBNull.
        Dim row As DataRow = Main.DM.GetDataRow("SELECT CA.*, C.IDPATIENT FROM CLAIMSAMBULANCE CA INNER JOIN CLAIMS C on C.ID = CA.IDCLAIMS WHERE CA.IDCLAIMS = " & nIdClaim.ToString)
        If row IsNot Nothing Then

            oClaimAmbulance = New ClaimAmbulance

            oClaimAmbulance.Id = CInt(row.Item("ID"))
            oClaimAmbulance.IdClaim = CInt(row.Item("IDCLAIMS"))
            oClaimAmbulance.IdPatient = CInt(row.Item("IDPATIENT"))

            oClaimAmbulance.Weight = CDec(row.Item("WEIGHT"))
            oClaimAmbulance.Miles = CDec(row.Item("MILES"))
            oClaimAmbulance.IdTrnsCode = CInt(row.Item("IDTRNSCODE"))
            oClaimAmbulance.IdTrnsReCode = CInt(row.Item("IDTRNSRSN"))
            oClaimAmbulance.IsCert = CBool(row.Item("ISCERT"))
            oClaimAmbulance.IdNatCondCode = CInt(row.Item("IDNATCOND"))
            oClaimAmbulance.IsXRay = CBool(row.Item("ISXRAY"))
            oClaimAmbulance.StretcherDesc = CStr(row.Item("STRETDESC"))
            oClaimAmbulance.PatCond = CStr(row.Item("PATCOND"))
            oClaimAmbulance.RoundTripDesc = CStr(row.Item("ROUNDDESC"))
            oClaimAmbulance.IdCond1 = CInt(row.Item("IDAMBCOND1"))
            oClaimAmbulance.IdCond2 = CInt(row.Item("IDAMBCOND2"))
            oClaimAmbulance.IdCond3 = CInt(row.Item("IDAMBCOND3"))
            oClaimAmbulance.IdCond4 = CInt(row.Item("IDAMBCOND4"))
            oClaimAmbulance.IdCond5 = CInt(row.Item("IDAMBCOND5"))
            oClaimAmbulance.IdPickupAddress = CInt(row.Item("IDAMBPICK"))
            oClaimAmbulance.IdDropOffAddress = CInt(row.Item("IDAMBDROP"))
            oClaimAmbulance.IsPickUpUsePatAddr = CBool(row.Item("ISUSEPAT1"))
            oClaimAmbulance.IsDropOffUsePatAddr = CBool(row.Item("ISUSEPAT2"))
        End If

        Return oClaimAmbulance

    End Function


    ' save row 
    Friend Function SaveAmbulanceData(ByVal oClaimAmbulance As ClaimAmbulance) As Boolean

        Dim row As DataRow
        ' An Id of 0 means a new row; otherwise the existing row is loaded by ID. Some values are
        ' assigned as text through ToString and others as typed values, and the DataRow converts
        ' each to its column type.
        If oClaimAmbulance.Id = 0 Then
            row = ClaimsAmbulance.GetNewRow
        Else
            row = ClaimsAmbulance.GetRowById(oClaimAmbulance.Id)
        End If
        row.Item("IDCLAIMS") = oClaimAmbulance.IdClaim.ToString
        row.Item("WEIGHT") = oClaimAmbulance.Weight.ToString
        row.Item("MILES") = oClaimAmbulance.Miles.ToString
        row.Item("IDTRNSCODE") = oClaimAmbulance.IdTrnsCode
        row.Item("IDTRNSRSN") = oClaimAmbulance.IdTrnsReCode
        row.Item("ISCERT") = oClaimAmbulance.IsCert
        row.Item("IDNATCOND") = oClaimAmbulance.IdNatCondCode
        row.Item("ISXRAY") = oClaimAmbulance.IsXRay
        row.Item("STRETDESC") = oClaimAmbulance.StretcherDesc
        row.Item("PATCOND") = oClaimAmbulance.PatCond
        row.Item("ROUNDDESC") = oClaimAmbulance.RoundTripDesc
        row.Item("IDAMBCOND1") = oClaimAmbulance.IdCond1.ToString
        row.Item("IDAMBCOND2") = oClaimAmbulance.IdCond2.ToString
        row.Item("IDAMBCOND3") = oClaimAmbulance.IdCond3.ToString
        row.Item("IDAMBCOND4") = oClaimAmbulance.IdCond4.ToString
        row.Item("IDAMBCOND5") = oClaimAmbulance.IdCond5.ToString
        row.Item("IDAMBPICK") = oClaimAmbulance.IdPickupAddress
        row.Item("IDAMBDROP") = oClaimAmbulance.IdDropOffAddress
        row.Item("ISUSEPAT1") = oClaimAmbulance.IsPickUpUsePatAddr
        row.Item("ISUSEPAT2") = oClaimAmbulance.IsDropOffUsePatAddr
        ' The ID returned by SaveRow is written back to the object, so saving the same object
        ' again updates the row instead of adding a new one.
        oClaimAmbulance.Id = ClaimsAmbulance.SaveRow(row)

        ' Returns True in every case; any failure inside SaveRow is not reflected here.
        Return True

    End Function

    Friend Function DeleteClaimAmbulanceData(ByVal nIdClaim As Integer) As Boolean
        ' A claim ID of 0 is refused. Otherwise every ambulance row for the claim is deleted, and
        ' Execute's result is returned.
        If nIdClaim = 0 Then Return False
        Return Main.DM.Execute("DELETE FROM CLAIMSAMBULANCE WHERE IDCLAIMS = " & nIdClaim.ToString)

    End Function


#End Region

End Class
