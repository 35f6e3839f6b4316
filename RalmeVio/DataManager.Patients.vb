' Patient queries and updates on the shared DataManager, reading and writing PATIENT1, PATIENT2,
' PATDEF, CLAIMS, COPAYREFUND, INSURDETAILS and PAN_KEY through DM's GetData, Execute and scalar
' helpers. Patient lists are loaded into arPatients, and copay values are picked from a
' dollar-or-percent flag. Refund totals are summed per provider, patient group or facility, and
' PATIENT2 balances are rebuilt from CLAIMS. Per-patient defaults move between PATDEF and an
' arPatDefaults.drPatDefault keyed by patient ID. Numeric values are concatenated into SQL text,
' except in the group/facility refund query, which binds them as MySQL parameters.
Imports System.Data.OleDb
Imports HL7Lib.Model
Imports Telerik.Reporting.Expressions
Imports RalmeVio.Claims
Imports System.Math
Imports Telerik.Reporting.Drawing
Imports System.ServiceModel.Channels
Imports System.Net.Mail
Imports Renci.SshNet

Partial Friend Class DataManager

#Region "Patients"

    ''' <summary>
    ''' Copies every PATIENT1 row with trimmed names and PAN. PAN goes through ToString, so a DBNull
    ''' PAN becomes an empty string, while a DBNull name fails the CStr cast. The table is cleared
    ''' afterwards, so the view is not reused.
    ''' </summary>
    Friend Function GetAllPatients1() As arPatients
        Dim dv As DataView = DM.GetData("select * from PATIENT1")
        Dim i As Integer
        Dim L As New arPatients
        For i = 0 To dv.Count - 1
            Dim dr As DataRowView = dv(i)
            L.AddPatient(CInt(dr("ID")), CStr(dr("LASTNAME")).Trim, CStr(dr("FIRSTNAME")).Trim, dr("PAN").ToString.Trim)
        Next
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return L
    End Function
    ''' <summary>
    ''' Only IDs are read here, so the single-argument AddPatient overload is used.
    ''' </summary>
    Friend Function GetAllPatients2() As arPatients
        Dim dv As DataView = DM.GetData("select ID from PATIENT2")
        Dim i As Integer
        Dim L As New arPatients
        For i = 0 To dv.Count - 1
            Dim dr As DataRowView = dv(i)
            L.AddPatient(CInt(dr("ID")))
        Next
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return L
    End Function

    ''' <summary>
    ''' Returns the dollar amount when lCoPayInd is set, otherwise the percentage. A zero in the
    ''' chosen field gives an empty string rather than "0": (True, 15, 20) gives "15", and (False,
    ''' 15, 0) gives "".
    ''' </summary>
    Friend Function GetCoPay(lCoPayInd As Boolean, nCoPayDol As Decimal, nCoPayPer As Integer) As String

        If lCoPayInd Then
            If Not nCoPayDol = 0 Then
                Return nCoPayDol.ToString
            Else
                Return ""
            End If
        Else
            If Not nCoPayPer = 0 Then
                Return nCoPayPer.ToString
            Else
                Return ""
            End If
        End If

    End Function
    ''' <summary>
    ''' Numeric counterpart of GetCoPay, with the same flag choosing dollars or percent and the
    ''' percentage widened to Decimal. A zero in the chosen field falls through to the final Return
    ''' 0.
    ''' </summary>
    Friend Function GetCoPay2(lCoPayInd As Boolean, nCoPayDol As Decimal, nCoPayPer As Integer) As Decimal

        If lCoPayInd Then
            If Not nCoPayDol = 0 Then
                Return nCoPayDol
            End If
        Else
            If Not nCoPayPer = 0 Then
                Return nCoPayPer
            End If
        End If

        Return 0

    End Function
    ''' <summary>
    ''' Sums REFUND over DATEREFUND within the inclusive range. A provider ID takes precedence over
    ''' a group ID, and a group ID over a facility ID.
    ''' </summary>
    Friend Function GetCoPayRefund(IdProvider As Integer, dFrom As Date, dTo As Date, Optional IdGroup As Integer = 0, Optional IdFacility As Integer = 0) As Decimal
        ' Without a provider ID, a patient group's refunds are those of its patients' co-pays and a
        ' facility's those of the co-pays of patients with a claim there; with none of the three, none.
        If IdProvider <= 0 AndAlso IdGroup <= 0 AndAlso IdFacility <= 0 Then Return 0
        If IdProvider <= 0 Then
            ' The subquery is chosen by IdGroup, and the matching ID is bound to @ID. With both
            ' group and facility set, only the group is used. Dates are cut to midnight, so a
            ' DATEREFUND later in the day of dTo falls outside BETWEEN.
            Dim cmd As New MySql.Data.MySqlClient.MySqlCommand("SELECT SUM(REFUND) FROM COPAYREFUND JOIN COPAY ON COPAY.ID = COPAYREFUND.IDCOPAY WHERE COPAY.IDPATIENT IN (" &
                If(IdGroup > 0, "SELECT ID FROM PATIENT2 WHERE IDPATGROUP = @ID", "SELECT IDPATIENT FROM CLAIMS WHERE IDFACILITY = @ID") & ") AND DATEREFUND BETWEEN @FROM AND @TO", GetConnection())
            cmd.Parameters.AddWithValue("@ID", If(IdGroup > 0, IdGroup, IdFacility))
            cmd.Parameters.AddWithValue("@FROM", dFrom.Date) : cmd.Parameters.AddWithValue("@TO", dTo.Date)
            ' The connection is opened only if needed and is left open afterwards.
            If cmd.Connection.State <> ConnectionState.Open Then cmd.Connection.Open()
            Dim oSum As Object = cmd.ExecuteScalar()
            ' SUM over no matching rows yields NULL, which is returned as 0.
            Return If(IsDBNull(oSum), 0D, CDec(oSum))
        End If
        ' The LEFT JOIN keeps refunds with no matching COPAY row. Here the dates are formatted
        ' into the SQL by DtoC rather than bound.
        Return DM.GetDataFieldDec("SELECT SUM(REFUND) FROM COPAYREFUND LEFT JOIN COPAY ON COPAY.ID = COPAYREFUND.IDCOPAY WHERE IDPROVIDER = " + IdProvider.ToString + " AND DATEREFUND BETWEEN " + DtoC(dFrom) + " AND " + DtoC(dTo))
    End Function

    ''' <summary>
    ''' Stores the next PAN seed in PAN_KEY.P_KEY. An argument below 1 means it is derived from the
    ''' highest numeric PAN in PATIENT1, or set to 1 if there is none. For PANs "7", "0042" and
    ''' "10", the max is 42, so the seed is 43.
    ''' </summary>
    Friend Sub UpdatePatientNewPan(nNewPan As Integer)

        If nNewPan < 1 Then
            Dim dv As DataView = DM.GetData("select max(cast(PAN as signed)) as MAXPAN from PATIENT1")
            ' An aggregate query returns one row even on an empty table, so emptiness normally
            ' arrives as DBNull in the next check.
            If dv.Count = 0 Then
                nNewPan = 1
            Else
                If TypeOf dv(0)("MAXPAN") Is DBNull Then
                    nNewPan = 1
                Else
                    ' PAN is text: the cast compares each PAN's leading digits as a number, so
                    ' "0042" counts as 42 and "10" outranks "9"; the next PAN is one more.
                    nNewPan = CInt(Val(CStr(dv(0)("MAXPAN")))) + 1
                End If
            End If
            dv.Table.Clear()
            dv = Nothing
        End If

        DM.Execute("update PAN_KEY set P_KEY=" + nNewPan.ToString)

    End Sub
    ''' <summary>
    ''' lo must be an FrReindex; its progress bar is refreshed per row in both passes, and any other
    ''' object throws on the CType cast. Each entry of l issues one UPDATE, so patients with no
    ''' CLAIMS rows keep their old balance. The function always returns True.
    ''' </summary>
    Friend Function UpdatePatientsBalances(lo As Object) As Boolean
        Dim dv As DataView
        Dim i As Integer
        Dim l As New arPatsBalances

        dv = DM.GetData("select IDPATIENT,BALANCE from CLAIMS")
        For i = 0 To dv.Count - 1
            l.AddBalance(CInt(dv(i)("IDPATIENT")), CDec(dv(i)("BALANCE")))
            CType(lo, FrReindex).ProgBarRefresh(i + 1, dv.Count)
        Next
        dv.Dispose()
        dv = Nothing

        For i = 0 To l.Count - 1
            ' The invariant culture keeps a period as the decimal separator in the SQL text
            ' regardless of the machine's locale.
            DM.Execute("update PATIENT2 set BALANCE=" + l(i).Balance.ToString(System.Globalization.CultureInfo.InvariantCulture) + " where ID=" + l(i).Id.ToString)
            CType(lo, FrReindex).ProgBarRefresh(i + 1, l.Count)
        Next

        Return True

    End Function
    ''' <summary>
    ''' Sets one patient's balance to the sum of their CLAIMS balances. IDs below 1 return False
    ''' without touching the database. The invariant culture writes 12.5 as "12.5", never "12,5".
    ''' </summary>
    Friend Function UpdatePatientBalance(IdPatient As Integer) As Boolean
        If IdPatient < 1 Then Return False
        Dim dec As Decimal = DM.GetDataSum("select sum(BALANCE) as SUMBALANCE from CLAIMS where IDPATIENT=" + IdPatient.ToString)
        DM.Execute("update PATIENT2 set BALANCE=" + dec.ToString(System.Globalization.CultureInfo.InvariantCulture) + " where ID=" + IdPatient.ToString)
        Return True
    End Function
    ''' <summary>
    ''' Returns pd as the constructor built it when the ID is below 1 or PATDEF has no row. With
    ''' several rows for the ID, the last one in the view is used.
    ''' </summary>
    Friend Function GetPatientDefData(IdPatient As Integer) As arPatDefaults.drPatDefault

        Dim dv As DataView
        Dim drv As DataRowView
        Dim pd As New arPatDefaults.drPatDefault(IdPatient)
        If IdPatient < 1 Then Return pd

        dv = DM.GetData("select * from PATDEF where ID=" + IdPatient.ToString)

        If dv.Table.Rows.Count = 0 Then Return pd

        drv = dv(dv.Count - 1)

        ' All fields share one Try. A conversion failure stops at that field, shows Er520 and
        ' still returns pd, with the earlier fields already set.
        Try
            pd.IdDiagnos1 = drv("IDDIAGNOS1")
            pd.IdDiagnos2 = drv("IDDIAGNOS2")
            pd.IdDiagnos3 = drv("IDDIAGNOS3")
            pd.IdDiagnos4 = drv("IDDIAGNOS4")
            pd.IdDiagnos5 = drv("IDDIAGNOS5")
            pd.IdDiagnos6 = drv("IDDIAGNOS6")
            pd.IdDiagnosA = drv("IDDIAGNOSA")
            pd.IdDiagnosB = drv("IDDIAGNOSB")
            pd.IdDiagnosC = drv("IDDIAGNOSC")
            pd.IdDiagnosD = drv("IDDIAGNOSD")
            pd.IdDiagnosE = drv("IDDIAGNOSE")
            pd.IdDiagnosF = drv("IDDIAGNOSF")
            pd.IdDiagnosG = drv("IDDIAGNOSG")
            pd.IdDiagnosH = drv("IDDIAGNOSH")
            pd.IdDiagnosI = drv("IDDIAGNOSI")
            pd.IdDiagnosJ = drv("IDDIAGNOSJ")
            pd.IdDiagnosK = drv("IDDIAGNOSK")
            pd.IdDiagnosL = drv("IDDIAGNOSL")

            pd.LastSeen = drv("LASTSEEN")
            pd.CurIllness = drv("CURILL")
            pd.IdCondRel = drv("IDCONDREL")

            pd.IdState = drv("IDSTATE")
            pd.NotBill = drv("NOTBILL")
            pd.IdPriorAut = drv("IDPRIORAUT")
            pd.Box19 = drv("BOX19")

            pd.LocDate = drv("LOCDATE")
            pd.Recall = drv("RECALL")
            pd.RecallNote = drv("RECALLNOTE")

            pd.IsNotChargeIntRate = drv("ISNOTINTRS")
            pd.IsNotChargeFilingFee = drv("ISNOTFILIN")

            pd.IdQualifier = drv("CURILLNESSQUALIFIER")

            pd.IdOtherProvider = drv("IDOTHERPROVIDER")
            pd.CasualityNumber = drv("CASUALITYNUMBER").ToString.Trim
        Catch ex As Exception
            mse("Er520")
        End Try

        drv = Nothing
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Return pd

    End Function
    ''' <summary>
    ''' Inserts or updates PATDEF for PatDef.Id, ignoring IDs below 1. If the count finds a row but
    ''' GetRowById returns Nothing, the method exits without saving.
    ''' </summary>
    Friend Sub SavePatientDefData(PatDef As arPatDefaults.drPatDefault)

        If PatDef.Id < 1 Then Return
        Dim newRow As Boolean = True
        Dim newRowID As Integer = 0

        newRow = DM.GetDataFieldInt("select count(*) from PATDEF where ID=" + PatDef.Id.ToString) = 0

        Dim dr As DataRow

        If newRow = False Then
            dr = DM.PatDef.GetRowById(PatDef.Id)
            If dr Is Nothing Then
                Return
            End If
        Else
            dr = DM.PatDef.GetNewRow()
        End If

        dr("IDDIAGNOS1") = PatDef.IdDiagnos1
        dr("IDDIAGNOS2") = PatDef.IdDiagnos2
        dr("IDDIAGNOS3") = PatDef.IdDiagnos3
        dr("IDDIAGNOS4") = PatDef.IdDiagnos4
        dr("IDDIAGNOS5") = PatDef.IdDiagnos5
        dr("IDDIAGNOS6") = PatDef.IdDiagnos6

        dr("LASTSEEN") = PatDef.LastSeen
        dr("CURILL") = PatDef.CurIllness
        dr("IDCONDREL") = PatDef.IdCondRel

        dr("IDSTATE") = PatDef.IdState
        dr("NOTBILL") = PatDef.NotBill
        dr("IDPRIORAUT") = PatDef.IdPriorAut
        dr("BOX19") = PatDef.Box19

        dr("LOCDATE") = PatDef.LocDate
        dr("RECALL") = PatDef.Recall
        dr("RECALLNOTE") = PatDef.RecallNote

        dr("ISNOTINTRS") = PatDef.IsNotChargeIntRate
        dr("ISNOTFILIN") = PatDef.IsNotChargeFilingFee

        dr("IDDIAGNOSA") = PatDef.IdDiagnosA
        dr("IDDIAGNOSB") = PatDef.IdDiagnosB
        dr("IDDIAGNOSC") = PatDef.IdDiagnosC
        dr("IDDIAGNOSD") = PatDef.IdDiagnosD
        dr("IDDIAGNOSE") = PatDef.IdDiagnosE
        dr("IDDIAGNOSF") = PatDef.IdDiagnosF
        dr("IDDIAGNOSG") = PatDef.IdDiagnosG
        dr("IDDIAGNOSH") = PatDef.IdDiagnosH
        dr("IDDIAGNOSI") = PatDef.IdDiagnosI
        dr("IDDIAGNOSJ") = PatDef.IdDiagnosJ
        dr("IDDIAGNOSK") = PatDef.IdDiagnosK
        dr("IDDIAGNOSL") = PatDef.IdDiagnosL

        dr("IDOTHERPROVIDER") = PatDef.IdOtherProvider
        dr("CURILLNESSQUALIFIER") = PatDef.IdQualifier
        dr("CASUALITYNUMBER") = PatDef.CasualityNumber.ToString.Trim

        If newRow = False Then
            newRowID = DM.PatDef.SaveRowById(dr, PatDef.Id)
        Else
            newRowID = DM.PatDef.SaveRow(dr)
        End If

        ' SaveRow returns the ID the row was stored under, and this UPDATE renumbers it to the
        ' patient's ID so later lookups by patient ID find it. SaveRowById's return value is used
        ' the same way on the update path.
        DM.Execute(String.Format("UPDATE PATDEF SET ID = {0} WHERE ID = {1}", PatDef.Id, newRowID))

    End Sub
    ''' <summary>
    ''' Maps INSTYPE text to the PRIMARY, SECONDARY, TERTIARY and INDEPENDENT constants. A missing
    ''' row returns Nothing, which as an Integer is 0, the same result as unrecognised text.
    ''' </summary>
    Friend Function GetInsuranceType(IdInsurDetails As Integer) As Integer
        Dim dv As DataView

        dv = GetData("SELECT INSTYPE FROM INSURDETAILS WHERE ID=" + IdInsurDetails.ToString)
        If dv Is Nothing OrElse dv.Count = 0 Then Return Nothing
        Select Case dv(0)("INSTYPE").ToString.Trim
            Case "Primary" : Return PRIMARY
            Case "Secondary" : Return SECONDARY
            Case "Tertiary" : Return TERTIARY
            Case "Independent" : Return INDEPENDENT
        End Select

        Return 0

    End Function

#End Region
End Class
