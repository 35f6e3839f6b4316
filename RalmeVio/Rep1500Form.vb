''' <summary>
''' Splits a set of claims into printable CMS-1500 page records and hands them to the print form.
''' Rep1500Form first queries each claim's transaction count. It then groups the claims under
''' patients in an arPat1500. Next it cuts each claim's service lines into fixed-size Page1500
''' slices, one per printed sheet. If the print dialog returns Yes, it records the billing or marks
''' claims processed, depending on the caller's flags; Page1500 carries one slice's claim, patient,
''' line range and subpage number to the report.
''' </summary>
Public Class Page1500
    Public IdClaim As Integer = 0 'STORES ID OF A CURRENT CLAIM 
    Public IdsClaims As New arPat1500.arClaims1500
    Public IdPatient As Integer = 0
    Public ServLinesCount As Integer = 0 'STORES NUMBER OF SERVICE LINES OF A FULL 1500 FORM CORRESPONDING TO A CURRENT CLAIM 
    Public ServPagesCount As Integer = 0 'STORES NUMBER OF FULL 1500 FORMS NEEDED TO ACCOMODATE ALL SERVICE LINES OF A CLAIM
    Public ServSubPage As Integer = 0 'STORES FULL 1500 FORM SUBPAGE NUMBER
    Public ServLineFrom As Integer = 0
    Public ServLineTo As Integer = 0
End Class

Friend Class Rep1500Form
    Friend ClaimType As Integer 'Used to determine name of printer setting attribute

    ''' <summary>
    ''' Wraps a single claim id in a list so both overloads share one path.
    ''' </summary>
    Friend Sub CreateReport1500Form(ByVal IdClaim As Integer, ByVal typeIndex As Integer, ByVal bRecordTransaction As Boolean, ByVal IsPrintUB04as1500 As Boolean)
        Dim arrClaims As New ArrayList
        arrClaims.Add(IdClaim)
        CreateReport1500Form(arrClaims, typeIndex, bRecordTransaction, IsPrintUB04as1500)
    End Sub

    Friend Sub CreateReport1500Form(ByVal arrClaims As ArrayList, ByVal typeIndex As Integer, ByVal bRecordTransaction As Boolean, ByVal IsPrintUB04as1500 As Boolean)
        Dim i As Integer = 0
        Main.WaitShow()
        Dim arPat As New arPat1500
        Dim cSQL As String
        Dim dv As DataView
        Dim cList As String = ""
        ' Builds a comma-separated id list for the IN clause; each element passes through CInt, so
        ' only integer text is joined into the SQL.
        For i = 0 To arrClaims.Count - 1
            If i = 0 Then
                cList = CInt(arrClaims(i)).ToString
            Else
                cList = cList & ", " & CInt(arrClaims(i)).ToString
            End If
        Next
        ' The left join keeps claims with no transactions, giving them TRANSCOUNT 0; ordering by
        ' patient puts each patient's claims on adjacent rows for the grouping below.
        cSQL = "select claims.id as IDCLAIM , claims.IDPATIENT, COUNT(transact.id) as TRANSCOUNT from claims left join transact on transact.IDCLAIMS = claims.id where claims.id in (" & cList & ") group by 1,2 order by 2 "
        dv = Main.DM.GetData(cSQL)

        Dim IdClaim As Integer = 0
        Dim IdPatient As Integer = 0
        Dim TransCount As Integer = 0
        For i = 0 To dv.Count - 1
            IdClaim = CType(dv.Item(i)("IDCLAIM"), Integer)
            IdPatient = CType(dv.Item(i)("IDPATIENT"), Integer)
            TransCount = CType(dv.Item(i)("TRANSCOUNT"), Integer)
            ' With IsDiffClaims set, every claim gets its own patient entry even when the patient
            ' repeats; otherwise adjacent rows with the same patient share one entry.
            If Main.SI.IsDiffClaims Or i = 0 Then
                arPat.AddPatient(IdPatient)
                arPat.ItemLast.AddClaim(IdClaim)
                arPat.ItemLast.Claims.ItemLast.ServiceLines = TransCount
            Else
                If i > 0 AndAlso CType(dv.Item(i)("IDPATIENT"), Integer) <> CType(dv.Item(i - 1)("IDPATIENT"), Integer) Then
                    arPat.AddPatient(IdPatient)
                End If
                arPat.ItemLast.AddClaim(IdClaim)
                arPat.ItemLast.Claims.ItemLast.ServiceLines = TransCount
            End If
        Next

        Dim ar1500 As New ArrayList
        Dim ServicesOnPage As Integer
        Dim SubPageCurr As Integer
        Dim Page As Page1500
        ' Service lines per printed sheet: 6 when printing UB04 as 1500, otherwise 22.
        Dim y As Integer = 6
        If IsPrintUB04as1500 Then
            y = 6
        Else
            y = 22
        End If

        For i = 0 To arPat.Count - 1
            For ii = 0 To arPat.Item(i).Claims.Count - 1
                SubPageCurr = 1
                For xx = 1 To arPat.Item(i).Claims.Item(ii).ServiceLines
                    Page = New Page1500
                    Page.IdClaim = arPat.Item(i).Claims.Item(ii).Id
                    Page.IdPatient = arPat.Item(i).Id
                    Page.IdsClaims = arPat.Item(i).Claims
                    Page.ServLinesCount = arPat.Item(i).Claims.Item(ii).ServiceLines
                    ' Example: 30 lines with y = 22 gives Ceiling(1.36) = 2 sheets.
                    Page.ServPagesCount = CInt(Math.Ceiling(Page.ServLinesCount / y))
                    Page.ServLineFrom = xx
                    Page.ServSubPage = SubPageCurr
                    If xx + (y - 1) <= arPat.Item(i).Claims.Item(ii).ServiceLines Then
                        Page.ServLineTo = xx + (y - 1)
                    Else
                        Page.ServLineTo = arPat.Item(i).Claims.Item(ii).ServiceLines
                    End If
                    ar1500.Add(Page)
                    SubPageCurr = SubPageCurr + 1
                    ' Together with the For loop's own step of 1, this advances xx by y to the
                    ' first line of the next sheet; a claim with zero lines yields no sheet.
                    xx = xx + (y - 1)
                Next
            Next
        Next

        Dim frm As New FrRpt1500(ar1500, typeIndex, ClaimType, IsPrintUB04as1500, False)
        If Main.RF.RunModal(frm) = DialogResult.Yes Then 'CMS-1500 print settings were confirmed
            ' Recording writes a bill-sent entry under the code for the payer order, then marks
            ' the claims processed and updates balances; a typeIndex outside the four cases skips
            ' only the bill-sent entry.
            If bRecordTransaction Then
                Select Case typeIndex
                    Case Main.PRIMARY
                        Main.DM.AddBillSent(arPat, Now, Main.CN_PRIMARY_1)
                    Case Main.SECONDARY
                        Main.DM.AddBillSent(arPat, Now, Main.CN_SECONDARY_2)
                    Case Main.TERTIARY
                        Main.DM.AddBillSent(arPat, Now, Main.CN_TERTIARY_6)
                    Case Main.INDEPENDENT
                        Main.DM.AddBillSent(arPat, Now, Main.CN_INDEPENDENT_7)
                End Select
                Main.DM.UpdateClaimsProcessedFlag(arPat, True)
                Main.DM.UpdateClaimsBalances(arPat)
            ElseIf Not Main.IsDev Then 'not in dev mode
                Main.DM.UpdateClaimsProcessedFlag(arPat, True)
            End If
        End If
        ' Reached whether or not the dialog was confirmed, so the form is disposed either way.
        frm.Dispose()
        frm = Nothing

        ' Closes the wait indicator opened at the start.
        Main.WaitDelete()
    End Sub
End Class
