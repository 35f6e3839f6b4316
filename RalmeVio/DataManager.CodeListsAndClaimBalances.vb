' Loads code lists (diagnoses, procedure codes, zip codes) from the database into in-memory
' ArrayList caches on the DataManager, and maintains per-claim derived data in the CLAIMS table.
' The claim routines rebuild billed, paid and adjusted flags from PAYNADJ rows, compute balances
' from TOTALCHARG minus payments, and apply the same updates across every claim or copay during a
' reindex. DuplicateClaim ties these together: it copies a claim, its transactions and its
' ambulance row, then recalculates flags and balances for the copy. The list loaders share one
' progress scheme that advances an FrWaitLoading bar, continuing from whatever value earlier
' loaders left on it.
#Region " Imports "

Imports RalmeVio.Utilities
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports ClosedXML.Excel
Imports System.Net.Mail
Imports System.ServiceModel
Imports Renci.SshNet
Imports System.ServiceModel.Description
Imports System.Web.Services
Imports System.Security.Cryptography
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing
Imports System.Data.Common

#End Region 'Imports

Partial Class DataManager

#Region " Variables Declaration "

#End Region 'Variables Declaration

#Region " Methods "

    ''' <summary>
    ''' Fills four diagnosis caches in one pass. Unless IsReload is set, a non-empty AlDiagnos is
    ''' kept as is. If nSelCount is not -1, only rows 0 to nSelCount are read, so nSelCount 4 reads
    ''' five rows. Returns False only when the query yields no view.
    ''' </summary>
    Friend Function LoadAllDiagnosis(oFrWaitLoading As FrWaitLoading, nSelCount As Integer, IsReload As Boolean) As Boolean

        If Not IsReload AndAlso AlDiagnos IsNot Nothing AndAlso AlDiagnos.Count > 0 Then
            Return True
        End If
        ' The lists are replaced rather than cleared, so a caller still holding an old list keeps
        ' its old contents.
        AlDiagnos = Nothing
        AlECodeDiagnos = Nothing
        AlDiagnosV3 = Nothing
        AlDiagnosV10 = Nothing

        AlDiagnos = New ArrayList
        AlECodeDiagnos = New ArrayList
        AlDiagnosV3 = New ArrayList
        AlDiagnosV10 = New ArrayList

        Dim IsProgress As Boolean = True
        If oFrWaitLoading Is Nothing Then IsProgress = False

        Dim dv As DataView = Main.DM.GetData("SELECT *, CONCAT(TRIM(SCUT), TRIM(CODE)) AS SCUTCODE FROM DIAGNOS ORDER BY CODE", True)
        If dv Is Nothing Then
            Return False
        End If

        ' The active-only filter is a one-shot request: it is applied here and then switched off,
        ' so the next load returns inactive codes as well unless the flag is set again.
        If IsActiveDiagnosisOnly Then
            dv.RowFilter = "ISINACTIVE = FALSE"
            IsActiveDiagnosisOnly = False
        End If
        Main.DM.ReloadDiagnosis = False

        ' The progress bar advances one step after every SpLen+1 rows, continuing from its current
        ' value. With 1000 rows, SpLen is 20, so the bar moves every 21 rows, 47 steps in all.
        Dim SpLen As Integer
        Dim SpCurr_Pos As Integer = 0
        If IsProgress Then
            SpLen = CInt(dv.Count / 50)
            SpCurr_Pos = oFrWaitLoading.PbLoading.Value
        End If
        Dim i As Integer
        Dim SpCurr As Integer = 0
        Dim drv As DataRowView
        Dim nRecCount As Integer
        If nSelCount = -1 Then
            nRecCount = dv.Count - 1
        Else
            nRecCount = nSelCount
        End If
        For i = 0 To nRecCount
            drv = dv.Item(i)

            ' User-defined diagnoses go into every list, whatever their VER value, so they can be
            ' picked from any code set.
            If CBool(drv.Item("ISUSERDIAG")) Then

                AlDiagnos.Add(New AlRwUniData(CInt(drv.Item("ID")),
                                              CStr(drv.Item("CODE")).Trim, CStr(drv.Item("NAME")).Trim,
                                              CStr(drv.Item("CSTATUS")), CStr(drv.Item("SCUT")).Trim))

                AlDiagnosV3.Add(New AlRwUniData(CInt(drv.Item("ID")),
                                              CStr(drv.Item("CODE")).Trim, CStr(drv.Item("NAME")).Trim,
                                              CStr(drv.Item("CSTATUS")), CStr(drv.Item("SCUT")).Trim))
                AlDiagnosV10.Add(New AlRwUniData(CInt(drv.Item("ID")),
                                              CStr(drv.Item("CODE")).Trim, CStr(drv.Item("NAME")).Trim,
                                              CStr(drv.Item("CSTATUS")), CStr(drv.Item("SCUT")).Trim))

                AlECodeDiagnos.Add(New AlRwUniData(CInt(drv.Item("ID")),
                                             CStr(drv.Item("CODE")).Trim, CStr(drv.Item("NAME")).Trim,
                                             CStr(drv.Item("CSTATUS")), CStr(drv.Item("SCUT")).Trim))
            Else

                ' Other rows are routed by VER: VER 1 goes to AlDiagnos, and VER 3 goes to
                ' AlDiagnosV3 only when Main.LC_UB04 is set. The VER 10 and E-code checks below
                ' are separate Ifs, so one row can land in two lists.
                If CInt(drv.Item("VER")) = 1 Then
                    AlDiagnos.Add(New AlRwUniData(CInt(drv.Item("ID")),
                                                  CStr(drv.Item("CODE")).Trim, CStr(drv.Item("NAME")).Trim,
                                                  CStr(drv.Item("CSTATUS")), CStr(drv.Item("SCUT")).Trim))
                ElseIf CInt(drv.Item("VER")) = 3 AndAlso Main.LC_UB04 Then
                    AlDiagnosV3.Add(New AlRwUniData(CInt(drv.Item("ID")),
                                                  CStr(drv.Item("CODE")).Trim, CStr(drv.Item("NAME")).Trim,
                                                  CStr(drv.Item("CSTATUS")), CStr(drv.Item("SCUT")).Trim))
                End If
                If CInt(drv.Item("VER")) = 10 Then
                    AlDiagnosV10.Add(New AlRwUniData(CInt(drv.Item("ID")),
                                                  CStr(drv.Item("CODE")).Trim, CStr(drv.Item("NAME")).Trim,
                                                  CStr(drv.Item("CSTATUS")), CStr(drv.Item("SCUT")).Trim))
                End If
                ' A VER 1 or VER 3 code beginning with E, in either case, is also added to
                ' AlECodeDiagnos. VER 10 codes are excluded from this list.
                If drv.Item("CODE").ToString.Trim.ToUpper.StartsWith("E") AndAlso CInt(drv.Item("VER")) <> 10 Then
                    AlECodeDiagnos.Add(New AlRwUniData(CInt(drv.Item("ID")),
                                                 CStr(drv.Item("CODE")).Trim, CStr(drv.Item("NAME")).Trim,
                                                 CStr(drv.Item("CSTATUS")), CStr(drv.Item("SCUT")).Trim))
                End If
            End If
            drv = Nothing

            SpCurr += 1
            If IsProgress AndAlso SpCurr > SpLen Then
                SpCurr = 0
                SpCurr_Pos += 1
                oFrWaitLoading.SetProgress(SpCurr_Pos)
            End If
        Next i
        dv.Dispose()
        dv = Nothing
        Return True
    End Function 'LoadAllDiagnosis

    ''' <summary>
    ''' Builds the procedure code cache. On the first call the list is created. Later calls return
    ''' at once unless IsReload is set, in which case the same list object is cleared and refilled,
    ''' so existing references see the new contents.
    ''' </summary>
    Friend Function LoadalProcCode(oFrWaitLoading As FrWaitLoading, nSelCount As Integer, IsReload As Boolean) As Boolean

        If AlProcCode Is Nothing Then
            AlProcCode = New ArrayList
        Else
            If Not IsReload Then
                Return True
            Else
                AlProcCode.Clear()
            End If
        End If

        Dim IsProgress As Boolean = True
        If oFrWaitLoading Is Nothing Then IsProgress = False

        Main.DM.ProcCode.IsLoaded = False

        Dim dv As DataView
        ' With push groups, PROCPUSH rows that have a non-empty name are merged in. Their missing
        ' columns are filled with 0, so they load as active, billable, informal-off entries with
        ' no modifiers.
        If IsContainPushGroup Then
            dv = Main.DM.GetData("SELECT id,scut,code,name,name2,informal,isnotbill,idmodif,idmodif2, inactive FROM proccode " &
                                 "UNION " &
                                 "select id,0,code,name,0,0,0,0,0,0 FROM procpush where name<>''", True)
        Else
            dv = Main.DM.GetData("SELECT * FROM PROCCODE", True)
        End If
        ' Sorting is by CODE alone, not by the SCUT+CODE value that is stored as the entry's code.
        dv.Sort = "CODE"

        Dim SpLen As Integer
        Dim SpCurr_Pos As Integer = 0
        If IsProgress Then
            SpLen = CInt(dv.Count / 50)
            SpCurr_Pos = oFrWaitLoading.PbLoading.Value
        End If
        Dim i As Integer
        Dim SpCurr As Integer = 0
        Dim drv As DataRowView
        Dim nRecCount As Integer
        If nSelCount = -1 Then
            nRecCount = dv.Count - 1
        Else
            nRecCount = nSelCount
        End If
        For i = 0 To nRecCount
            drv = dv.Item(i)
            ' A row whose fields fail to convert, such as a DBNull, is skipped. Continue For also
            ' skips that row's progress count.
            Try
                AlProcCode.Add(New AlRwUniData(CInt(drv.Item("ID")),
                                           CStr(drv.Item("SCUT")).Trim & CStr(drv.Item("CODE")).Trim,
                                           CStr(drv.Item("NAME")).Trim & " " & CStr(drv.Item("NAME2")).Trim,
                                           CBool(drv.Item("INFORMAL")), CBool(drv.Item("ISNOTBILL")),
                                           CInt(drv.Item("IDMODIF")), CInt(drv.Item("IDMODIF2")),
                                           CBool(drv.Item("INACTIVE"))))
            Catch ex As Exception
                Continue For
            End Try
            drv = Nothing

            SpCurr += 1
            If IsProgress AndAlso SpCurr > SpLen Then
                SpCurr = 0
                SpCurr_Pos += 1
                oFrWaitLoading.SetProgress(SpCurr_Pos)
            End If
        Next i
        dv.Dispose()
        dv = Nothing

        Return True
    End Function 'LoadalProcCode

    ''' <summary>
    ''' Returns the shared AlProcCode entries, omitting inactive ones unless IncludeInactive is set.
    ''' Any inactive entry that is returned gets " (Inactive)" appended to its Name on the cached
    ''' object itself, so the suffix stays in AlProcCode. The EndsWith test keeps it from being
    ''' appended twice on later calls.
    ''' </summary>
    Friend Function GetProcCodes(IncludeInactive As Boolean) As ArrayList
        Dim ret As New ArrayList()

        For i As Integer = 0 To Main.DM.AlProcCode.Count - 1
            If IncludeInactive OrElse Not CType(Main.DM.AlProcCode(i), AlRwUniData).Inactive Then
                If CType(Main.DM.AlProcCode(i), AlRwUniData).Inactive AndAlso Not (CType(Main.DM.AlProcCode(i), AlRwUniData).Name & "").EndsWith(" (Inactive)") Then CType(Main.DM.AlProcCode(i), AlRwUniData).Name &= " (Inactive)"
                ret.Add(Main.DM.AlProcCode(i))
            End If
        Next

        Return ret
    End Function

    ''' <summary>
    ''' Loads the zip code cache only once. After that, AlZipCodes is never rebuilt here. The
    ''' progress step rule matches the other loaders, but here oFrWaitLoading is used without a
    ''' Nothing check.
    ''' </summary>
    Friend Function LoadAlZipCodes(oFrWaitLoading As FrWaitLoading) As Boolean

        If AlZipCodes IsNot Nothing Then
            Return True
        End If
        AlZipCodes = Nothing
        AlZipCodes = New ArrayList

        Dim dv As DataView = Main.DM.ZipCodes.GetDataView
        dv.Sort = "ZIPCODE"

        Dim SpLen As Integer = CInt(dv.Count / 50)
        Dim SpCurr_Pos As Integer = oFrWaitLoading.PbLoading.Value
        Dim i As Integer
        Dim SpCurr As Integer = 0
        Dim drv As DataRowView
        For i = 0 To dv.Count - 1
            drv = dv.Item(i)

            AlZipCodes.Add(New AlRwUniData(CStr(drv.Item("ZIPCODE")),
                                           CInt(drv.Item("ID")),
                                           CStr(drv.Item("CITY")),
                                           CStr(drv.Item("STATE"))))

            drv = Nothing

            SpCurr += 1
            If SpCurr > SpLen Then
                SpCurr = 0
                SpCurr_Pos += 1
                oFrWaitLoading.SetProgress(SpCurr_Pos)
            End If
        Next i
        dv.Dispose()
        dv = Nothing
        Return True

    End Function 'LoadAlZipCodes

    ''' <summary>
    ''' Copies a claim to a new date of service and returns the new claim ID. It returns 0 for ID 0,
    ''' for a claim that is not found, and for UB-04 claims, which are refused with a message.
    ''' </summary>
    Friend Function DuplicateClaim(IdClaimOld As Integer, dos As Date) As Integer
        Dim itms As Integer
        Dim IdClaimNew As Integer = 0
        If IdClaimOld = 0 Then Return 0

        Dim dr As DataRow = Main.DM.Claims.GetRowById(IdClaimOld)
        If dr Is Nothing Then
            Return 0
        End If
        If Not IsDBNull(dr.Item("ISUB04")) AndAlso CBool(dr.Item("ISUB04")) Then
            MsgBox("You cannot repeat a UB-04 Claim at the moment")
            Return 0
        End If

        ' Setting ID to 0 makes SaveRow store the row as a new claim. The file date becomes today,
        ' the DOS is replaced, and all four insurance links are cleared on the copy.
        dr.Item("ID") = 0
        dr.Item("FILEDATE") = Today.ToShortDateString
        dr.Item("DOS") = dos
        dr.Item("IDINSURDET") = 0
        dr.Item("IDINSURPRI") = 0
        dr.Item("IDINSURSEC") = 0
        dr.Item("IDINSURTER") = 0

        IdClaimNew = Main.DM.Claims.SaveRow(dr)
        ' The row gets its new ID back because the insurance history call and the balance update
        ' at the end read IDPATIENT from this same row.
        dr.Item("ID") = IdClaimNew

        Main.DM.SaveClaimInsurHistory(IdClaimNew, CInt(dr.Item("IDPATIENT")))

        Dim dv As DataView
        ' Each transaction of the old claim is re-pointed to the new claim with ID 0, and its
        ' service from/to dates are both set to the new DOS, before it is saved as a copy.
        dv = Main.DM.GetData("SELECT * FROM TRANSACT WHERE IDCLAIMS = " & IdClaimOld.ToString)
        For itms = 0 To dv.Count - 1
            dv.Item(itms).Item("IDCLAIMS") = IdClaimNew
            dv.Item(itms).Item("SERVFROM") = dos
            dv.Item(itms).Item("SERVTO") = dos
            dv.Item(itms).Item("ID") = 0
            Main.DM.Transact.SaveRow(dv.Item(itms).Row)
        Next

        Dim drc As DataRow = Main.DM.ClaimsAmbulance.GetRowByIdClaim(IdClaimOld)
        If drc IsNot Nothing Then
            drc.Item("IDCLAIMS") = IdClaimNew.ToString
            drc.Item("ID") = 0
            Main.DM.ClaimsAmbulance.SaveRow(drc)
        End If

        ' Flags and balances are recalculated after the transactions and ambulance row are copied,
        ' so they reflect the copied data.
        Main.DM.CalcClaimPaynAdjFlags(IdClaimNew)
        Main.DM.UpdateClaimBalances(IdClaimNew, CInt(dr.Item("IDPATIENT")))
        Return IdClaimNew

    End Function 'DuplicateClaim

    ''' <summary>
    ''' Returns True and shows a message once a demo-mode user has 30 or more claims. Non-users,
    ''' non-demo mode and a verified sample practice always return False. The identity is refreshed
    ''' first so the sample check uses the current database.
    ''' </summary>
    Friend Function IsDemoClaimsReached() As Boolean
        If Not Main.IsUser OrElse Not Main.IsDemoMode Then Return False

        SamplePracticeGuard.RefreshCurrentDatabaseIdentity()
        If SamplePracticeGuard.IsVerifiedSamplePractice Then
            Return False
        End If

        If Me.GetDataFieldInt("SELECT COUNT(*) FROM CLAIMS") >= 30 Then
            MessageBox.Show("You have reached the maximum claims for �Demo Mode�." & Chr(13) & Chr(10) &
                            "Please call " & Main.C_MED & " Support to activate your software:" & Chr(13) & Chr(10) &
                            "1-800-555-0100 / 6am�5pm, Mon�Fri, (PST)", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Sums UNITSDAYS over all transactions of the claim. IDs below 1 and claims with no
    ''' transactions give 0.
    ''' </summary>
    Friend Function GetClaimSumUnits(IdClaim As Integer) As Decimal
        If IdClaim < 1 Then Return 0
        Dim nSum As Decimal
        Dim dv As DataView
        dv = Main.DM.GetData("select * from TRANSACT where IDCLAIMS=" & IdClaim.ToString & " order by ID")
        nSum = 0
        If dv.Count > 0 Then
            For i As Integer = 0 To dv.Count - 1
                nSum += CDec(dv.Item(i)("UNITSDAYS"))
            Next i
        End If
        Return nSum
    End Function 'GetClaimSumUnits

    ''' <summary>
    ''' Builds a comma-separated list of diagnosis codes from the six diagnosis slots of every
    ''' transaction, in transaction ID order. Each piece is written as "code, ", and Trim removes
    ''' the final space before RemoveRightChar is applied.
    ''' </summary>
    Friend Function GetClaimDiagCodesList(IdClaim As Integer) As String
        If IdClaim < 1 Then Return ""
        Dim sDiag As String = ""
        Dim dv As DataView = Main.DM.GetData("select * from TRANSACT where IDCLAIMS=" & IdClaim.ToString & " order by ID")
        Dim alDiagCodes As New arDiagCodes()
        If dv.Count > 0 Then
            For i As Integer = 0 To dv.Count - 1
                alDiagCodes.CheckAddDiagnosis(CInt(dv.Item(i).Item("IDDIAGNOS")))
                alDiagCodes.CheckAddDiagnosis(CInt(dv.Item(i).Item("IDDIAGNOS2")))
                alDiagCodes.CheckAddDiagnosis(CInt(dv.Item(i).Item("IDDIAGNOS3")))
                alDiagCodes.CheckAddDiagnosis(CInt(dv.Item(i).Item("IDDIAGNOS4")))
                alDiagCodes.CheckAddDiagnosis(CInt(dv.Item(i).Item("IDDIAGNOS5")))
                alDiagCodes.CheckAddDiagnosis(CInt(dv.Item(i).Item("IDDIAGNOS6")))
            Next i
        End If
        For i As Integer = 0 To alDiagCodes.Count - 1
            sDiag &= alDiagCodes(i).Code.Trim & ", "
        Next i
        sDiag = RemoveRightChar(sDiag.Trim)
        Return sDiag
    End Function 'GetClaimDiagCodesList

    ''' <summary>
    ''' Works like GetClaimDiagCodesList, but uses the single IDPROCCODE of each transaction.
    ''' </summary>
    Friend Function GetClaimProcsList(IdClaim As Integer) As String
        If IdClaim < 1 Then Return ""
        Dim sProc As String = ""
        Dim dv As DataView = Main.DM.GetData("select * from TRANSACT where IDCLAIMS=" & IdClaim.ToString & " order by ID")
        Dim alProcs As New arProcs
        If dv.Count > 0 Then
            For i As Integer = 0 To dv.Count - 1
                alProcs.CheckAddProc(CInt(dv.Item(i).Item("IDPROCCODE")))
            Next i
        End If
        For i As Integer = 0 To alProcs.Count - 1
            sProc &= alProcs(i).Code.Trim & ", "
        Next i
        sProc = RemoveRightChar(sProc.Trim)
        Return sProc
    End Function 'GetClaimProcsList

    ''' <summary>
    ''' Sets one billed flag on the claim for the given payer type and never clears any flag.
    ''' CalcClaimPaynAdjFlags is the routine that rebuilds all flags. Claim ID 0 reports Er089, and
    ''' an unknown payer type reports Er041.
    ''' </summary>
    Friend Sub SetClaimPaynAdjBillFlag(IdClaim As Integer, nPnbType2 As Integer)
        If IdClaim = 0 Then mse("Er089") : Exit Sub
        Select Case nPnbType2
            Case CN_PRIMARY_1
                Execute("update CLAIMS set ISPRIBILL=1  where ID = " & IdClaim.ToString)
            Case CN_SECONDARY_2
                Execute("update CLAIMS set ISSECBILL=1  where ID = " & IdClaim.ToString)
            Case CN_TERTIARY_6
                Execute("update CLAIMS set ISTERBILL=1  where ID = " & IdClaim.ToString)
            Case CN_INDEPENDENT_7
                Execute("update CLAIMS set ISINDBILL=1  where ID = " & IdClaim.ToString)
            Case CN_PATIENT_3
                Execute("update CLAIMS set ISPATBILL=1  where ID = " & IdClaim.ToString)
            Case CN_LAWYER_4
                Execute("update CLAIMS set ISLAWBILL=1  where ID = " & IdClaim.ToString)
            Case Else
                mse("Er041")
        End Select
    End Sub 'SetClaimPaynAdjBillFlag

    ''' <summary>
    ''' Rebuilds every billed, paid, adjusted, reassigned, responsibility and payment-received flag
    ''' of a claim from its PAYNADJ rows. Each flag starts False, so a flag with no matching row is
    ''' cleared. All flags are still written even when the query returns nothing.
    ''' </summary>
    Friend Sub CalcClaimPaynAdjFlags(IdClaim As Integer)
        If IdClaim = 0 Then mse("Er092") : Exit Sub
        Dim pri_bill As Boolean = False
        Dim sec_bill As Boolean = False
        Dim ter_bill As Boolean = False
        Dim ind_bill As Boolean = False
        Dim pat_bill As Boolean = False
        Dim law_bill As Boolean = False
        Dim pri_pai As Boolean = False
        Dim sec_pai As Boolean = False
        Dim ter_pai As Boolean = False
        Dim ind_pai As Boolean = False
        Dim pat_pai As Boolean = False
        Dim law_pai As Boolean = False
        Dim pri_adj As Boolean = False
        Dim sec_adj As Boolean = False
        Dim ter_adj As Boolean = False
        Dim ind_adj As Boolean = False
        Dim pat_rea As Boolean = False
        Dim pat_res As Boolean
        pat_res = False
        Dim pay_rec As Boolean = False
        Dim dv As DataView = Main.DM.GetData("select PNBTYPE,PNBTYPE2 from PAYNADJ where IDCLAIMS=" & IdClaim.ToString)
        If dv IsNot Nothing Then
            If dv.Count > 0 Then
                pay_rec = True
                For i As Integer = 0 To dv.Count - 1
                    ' Each row is classified by PNBTYPE*10 + PNBTYPE2. For example, PNBTYPE 2 with
                    ' PNBTYPE2 3 gives 23, which sets pat_bill. Codes listed with no body, such as
                    ' 15 or 30, match but set no flag.
                    Select Case CInt(dv.Item(i).Item("PNBTYPE")) * 10 + CInt(dv.Item(i).Item("PNBTYPE2"))
                        Case 15
                        Case 18
                        Case 19
                        Case 20
                        Case 25
                        Case 28
                        Case 29
                        Case 30
                        Case 33
                        Case 34
                        Case 35
                        Case 11
                            pri_pai = True
                        Case 12
                            sec_pai = True
                        Case 16
                            ter_pai = True
                        Case 17
                            ind_pai = True
                        Case 13
                            pat_pai = True
                        Case 14
                            law_pai = True
                        Case 21
                            pri_bill = True
                        Case 22
                            sec_bill = True
                        Case 26
                            ter_bill = True
                        Case 27
                            ind_bill = True
                        Case 23
                            pat_bill = True
                        Case 24
                            law_bill = True
                        Case 31
                            pri_adj = True
                        Case 32
                            sec_adj = True
                        Case 36
                            ter_adj = True
                        Case 37
                            ind_adj = True
                        Case 83
                            pat_rea = True
                        ' PNBTYPE 10 combined with a PNBTYPE2 from 1 to 7 gives 101 to 107, which
                        ' marks patient responsibility.
                        Case 101 To 107
                            pat_res = True
                    End Select
                Next i
            End If
        End If
        ' pay_rec is True whenever the claim has at least one PAYNADJ row, whatever its type.
        Execute("update CLAIMS set " &
                "ISPRIBILL=" & bts(pri_bill).ToString & "," &
                "ISSECBILL=" & bts(sec_bill).ToString & "," &
                "ISTERBILL=" & bts(ter_bill).ToString & "," &
                "ISINDBILL=" & bts(ind_bill).ToString & "," &
                "ISPATBILL=" & bts(pat_bill).ToString & "," &
                "ISLAWBILL=" & bts(law_bill).ToString & "," &
                "ISPRIPAID=" & bts(pri_pai).ToString & "," &
                "ISSECPAID=" & bts(sec_pai).ToString & "," &
                "ISTERPAID=" & bts(ter_pai).ToString & "," &
                "ISINDPAID=" & bts(ind_pai).ToString & "," &
                "ISPATPAID=" & bts(pat_pai).ToString & "," &
                "ISLAWPAID=" & bts(law_pai).ToString & "," &
                "ISPRIADJ=" & bts(pri_adj).ToString & "," &
                "ISSECADJ=" & bts(sec_adj).ToString & "," &
                "ISTERADJ=" & bts(ter_adj).ToString & "," &
                "ISINDADJ=" & bts(ind_adj).ToString & "," &
                "ISPATREASS=" & bts(pat_rea).ToString & "," &
                "ISPAYNREC=" & bts(pay_rec).ToString & "," &
                "ISPATRESP=" & bts(pat_res).ToString &
                " where ID = " & IdClaim.ToString)
        If dv IsNot Nothing Then dv.Dispose()
        dv = Nothing
    End Sub 'CalcClaimPaynAdjFlags

    ''' <summary>
    ''' Writes STATSHOW as 1 or 0 and returns the result of Execute.
    ''' </summary>
    Friend Function SetClaimsStatShow(IdClaim As Integer, lStatShow As Boolean) As Boolean
        Dim sStatShow As String
        If lStatShow Then
            sStatShow = "1"
        Else
            sStatShow = "0"
        End If
        Return Execute("update CLAIMS set STATSHOW=" &
                       sStatShow & " where ID = " & IdClaim.ToString)
    End Function

    ''' <summary>
    ''' Sets ISPATRESP to 1 on every claim that has a patient-responsibility PAYNADJ row. It only
    ''' sets the flag and never clears it. lo must be an FrReindex, since it is cast for the
    ''' progress update on each claim.
    ''' </summary>
    Friend Sub UpdateAllClaimsPatResponsibility(lo As Object)
        Dim dv As DataView = Main.DM.GetData("select ID from CLAIMS order by ID")
        Dim dv1 As DataView
        If dv Is Nothing Then Exit Sub
        If dv.Count < 1 Then Exit Sub

        Dim nIdClaim As Integer
        Dim i, j, nCrossRef As Integer
        For i = 0 To dv.Count - 1
            nIdClaim = CInt(dv.Item(i).Item("ID"))
            dv1 = Main.DM.GetData("select PNBTYPE from PAYNADJ where IDCLAIMS=" & nIdClaim.ToString)
            If dv1 IsNot Nothing Then
                If dv1.Count > 0 Then
                    For j = 0 To dv1.Count - 1
                        nCrossRef = CInt(dv1.Item(j).Item("PNBTYPE"))
                        Select Case nCrossRef
                            Case CN_PAT_RESPONSIBILITY_10
                                Execute("update CLAIMS set ISPATRESP = 1 where ID = " & nIdClaim.ToString)
                        End Select
                    Next j
                End If
                dv1.Dispose()
                dv1 = Nothing
            End If
            CType(lo, FrReindex).ProgBarRefresh(i, dv.Count - 1)
        Next i
        dv.Dispose()
        dv = Nothing
    End Sub 'UpdateAllClaimsPatResponsibility

    ''' <summary>
    ''' For each claim, in ID order, balances are updated first and then the flags are rebuilt. The
    ''' function always returns True.
    ''' </summary>
    Friend Function UpdateClaimsBalances() As Boolean
        Dim dv As DataView
        Dim i As Integer
        Dim nIdClaim As Integer
        Dim nIdPatient As Integer
        dv = Main.DM.GetData("select ID, IDPATIENT from CLAIMS order by ID")
        For i = 0 To dv.Count - 1
            nIdClaim = CInt(dv.Item(i).Item("ID"))
            nIdPatient = CInt(dv.Item(i).Item("IDPATIENT"))
            Main.DM.UpdateClaimBalances(nIdClaim, nIdPatient)
            Main.DM.CalcClaimPaynAdjFlags(nIdClaim)
        Next i
        dv.Dispose()
        dv = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Recalculates each copay balance. The progress bar is reported as (i+1, Count), so it reaches
    ''' Count on the last item.
    ''' </summary>
    Friend Function UpdateAllCoPayBalance(lo As Object) As Boolean
        Dim dv As DataView
        Dim i As Integer
        Dim nIdCoPay As Integer
        dv = Main.DM.GetData("select ID from COPAY order by ID")
        For i = 0 To dv.Count - 1
            nIdCoPay = CInt(dv.Item(i).Item("ID"))
            Main.DM.UpdateCoPayBalance(nIdCoPay)
            CType(lo, FrReindex).ProgBarRefresh(i + 1, dv.Count)
        Next i
        Return True
    End Function 'UpdateAllCoPayBalance

    ''' <summary>
    ''' Reads the claim's TOTALCHARG, treating a missing claim or a NULL value as 0, and passes it
    ''' to the overload that computes the balance.
    ''' </summary>
    Friend Function GetClaimBalance(IdClaim As Integer, Optional IsAddIntnFiling As Boolean = True) As Decimal
        Dim dv As DataView = Main.DM.GetData("select TOTALCHARG from CLAIMS where ID=" & IdClaim.ToString)
        Dim nTotalCharg As Decimal
        If dv.Table.Rows.Count = 0 Then
            nTotalCharg = 0
        ElseIf TypeOf dv.Table.Rows(0).Item("TOTALCHARG") Is DBNull Then
            nTotalCharg = 0
        Else
            nTotalCharg = CDec(dv.Table.Rows(0)("TOTALCHARG"))
        End If
        Return GetClaimBalance(IdClaim, nTotalCharg, IsAddIntnFiling)
    End Function 'GetClaimBalance

    ''' <summary>
    ''' Balance is total charge minus the summed PAYNADJ amounts, leaving out the billed, reassign,
    ''' responsibility, interest and filing-fee types. For example, a total of 500 with 320 paid or
    ''' adjusted gives 180. Adding interest of 5 and a filing fee of 10 gives 195.
    ''' </summary>
    Friend Function GetClaimBalance(IdClaim As Integer,
                                    nTotalCharg As Decimal,
                                    IsAddIntnFiling As Boolean) As Decimal
        Dim nSumAmount As Decimal
        nSumAmount = Main.DM.GetDataSum("select sum(AMOUNT) as SUMAMOUNT from PAYNADJ " &
                                        "where IDCLAIMS=" & IdClaim.ToString & " and " &
                                        "PNBTYPE<>" & CN_BILLED_2.ToString & " and " &
                                        "PNBTYPE<>" & CN_REASSIGN_8.ToString & " and " &
                                        "PNBTYPE<>" & CN_PAT_RESPONSIBILITY_10.ToString & " and " &
                                        "PNBTYPE <>" & CN_INTEREST_RATE_11.ToString & " and " &
                                        "PNBTYPE <>" & CN_FILING_FEE_12.ToString)

        Dim nIntRate As Decimal
        Dim nFilingFee As Decimal
        If IsAddIntnFiling Then
            nIntRate = Main.DM.GetClaimInterestRate(IdClaim)
            nFilingFee = Main.DM.GetClaimFilingFee(IdClaim)
            Return nTotalCharg - nSumAmount + nIntRate + nFilingFee
        Else
            Return nTotalCharg - nSumAmount
        End If
    End Function 'GetClaimBalance

    ''' <summary>
    ''' Invariant culture keeps the decimal separator a period in the SQL text, so 195.5 never
    ''' becomes "195,5" under a comma-decimal locale.
    ''' </summary>
    Friend Function SaveClaimBalances(IdClaim As Integer,
                                      Balance As Decimal,
                                      PatPort As Decimal) As Boolean
        Return Execute("update CLAIMS set " &
                       "BALANCE=" & Balance.ToString(System.Globalization.CultureInfo.InvariantCulture) & ", " &
                       "PATPORT=" & PatPort.ToString(System.Globalization.CultureInfo.InvariantCulture) &
                       " where ID = " & IdClaim.ToString)
    End Function 'SaveClaimBalances

    ''' <summary>
    ''' Sums only the interest-type PAYNADJ amounts of the claim. These are added to the balance
    ''' rather than subtracted.
    ''' </summary>
    Friend Function GetClaimInterestRate(IdClaim As Integer) As Decimal
        Return Main.DM.GetDataSum("SELECT SUM(AMOUNT) AS SUMAMOUNT from PAYnADJ " &
                                  "where IDCLAIMS = " & IdClaim.ToString & " AND " &
                                  "PNBTYPE = " & CN_INTEREST_RATE_11.ToString)
    End Function 'GetClaimInterestRate

    Friend Function GetClaimFilingFee(IdClaim As Integer) As Decimal
        Return Main.DM.GetDataSum("SELECT SUM(AMOUNT) AS SUMAMOUNT from PAYnADJ " &
                                  "where IDCLAIMS = " & IdClaim.ToString & " AND " &
                                  "PNBTYPE = " & CN_FILING_FEE_12.ToString)
    End Function 'GetClaimFilingFee

    ''' <summary>
    ''' PAID is reset to 0 on every claim first, so the per-claim pass that follows starts from 0 on
    ''' every row.
    ''' </summary>
    Friend Sub UpdateAllClaimsPaidFlag()
        Dim dv As DataView
        Dim nIdClaim As Integer
        Dim i As Integer
        Main.DM.Execute("update claims set PAID=0")
        dv = Main.DM.GetData("select ID from CLAIMS order by ID")
        For i = 0 To dv.Count - 1
            nIdClaim = CInt(dv.Item(i).Item("ID"))
            UpdateClaimPaidFlag(nIdClaim)
        Next i
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
    End Sub 'UpdateAllClaimsPaidFlag

#End Region 'Methods

End Class 'DataManager
