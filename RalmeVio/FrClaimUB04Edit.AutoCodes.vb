' Maintains the service lines of a claim held in dvTransact. It copies edited values into a line,
' finds the earliest service date, expands a stored visit template into lines over a date range,
' and moves every line to another month. Line changes made by UpdateRowTransact and ApplyAutoCodes
' end with UpdateTotalCharge so the claim total follows the lines. The date #12/30/1899# serves as
' the empty date both in GetDOS and in the template date dialog.
Partial Public Class FrClaimUB04Edit
    Inherits bsFormRf

    ''' <summary>
    ''' Overwrites the fields of the line at index with those of rw, including ID, so the caller's
    ''' edit replaces that line in place. It then recalculates the total and repaints the grid, and
    ''' it always returns True.
    ''' </summary>
    Public Function UpdateRowTransact(ByVal rw As DataRowView, ByVal index As Integer) As Boolean
        dvTransact(index)("SERVFROM") = rw("SERVFROM")
        dvTransact(index)("IDUBCODE") = rw("IDUBCODE")
        dvTransact(index)("IDUBREV") = rw("IDUBREV")

        dvTransact(index)("IDMODIF1") = rw("IDMODIF1")
        dvTransact(index)("IDMODIF2") = rw("IDMODIF2")
        dvTransact(index)("IDMODIF3") = rw("IDMODIF3")
        dvTransact(index)("SERVFROM") = rw("SERVFROM")

        dvTransact(index)("UNITSCHARG") = rw("UNITSCHARG")
        dvTransact(index)("UNITSDAYS") = rw("UNITSDAYS")
        dvTransact(index)("NONCVRCHRG") = rw("NONCVRCHRG")
        dvTransact(index)("MODIF1") = rw("MODIF1")
        dvTransact(index)("MODIF2") = rw("MODIF2")
        dvTransact(index)("MODIF3") = rw("MODIF3")
        dvTransact(index)("HPPSCODE") = rw("HPPSCODE")
        dvTransact(index)("REVCODE") = rw("REVCODE")
        dvTransact(index)("ID") = rw("ID")


        Me.UpdateTotalCharge()
        Me.GridTransact.Refresh()
        Return True
    End Function

    ''' <summary>
    ''' Returns the earliest SERVFROM of all lines, seeded from the first line. With lines dated 5
    ''' Mar and 2 Mar it returns 2 Mar, and with no lines it returns #12/30/1899#.
    ''' </summary>
    Private Function GetDOS() As Date
        Dim tmpDt As Date = #12/30/1899#
        For i As Integer = 0 To dvTransact.Count - 1
            If i = 0 Then tmpDt = dvTransact(i)("SERVFROM")
            If CDate(dvTransact(i)("SERVFROM")) < tmpDt Then tmpDt = CDate(dvTransact(i)("SERVFROM"))
        Next
        Return tmpDt
    End Function

    Private Sub TbProcedures_Click(sender As Object, e As EventArgs) Handles TbProcedures.Click
        ' The click does nothing unless Main.IsDev is set.
        If Main.IsDev Then Main.ms(Me.dvTransact)
    End Sub

    Private Sub CmAutoCodes_ValueChanged() Handles CmAutoCodes.ValueChanged
        If Me.IsLoaded Then
            ' Reacting only while the combo has focus and holds a positive id keeps values set by
            ' code, such as during loading, from opening the dialog.
            If Me.ActiveControl Is Me.CmAutoCodes AndAlso Me.CmAutoCodes.Value > 0 Then
                Using frmtmp As New FrAutoCodesSelectDate(LsDtClaimServ1)
                Dim dFrom, dTo As Date
                Dim nLines As Integer = dvTransact.Count
                If frmtmp.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    dFrom = frmtmp.TxFrom.Value
                    dTo = frmtmp.TxTo.Value
                    ' If no start date was picked in the dialog, the template is applied for a
                    ' single day, today.
                    If dFrom = #12/30/1899# Then
                        dFrom = Today
                        dTo = Today
                    End If
                    ' OkCancel (1) plus AbortRetryIgnore (2) gives the YesNoCancel buttons, and
                    ' DefaultButton2 makes No, which appends, the default.
                    Dim resp As MsgBoxResult = MsgBox("Apply Visit Template?" & vbNewLine & vbNewLine & _
                                         "Yes = Replace existing service lines" & vbNewLine & _
                                         "No = Append to existing service lines" & vbNewLine & _
                                         "Cancel = Do not apply", _
                                         MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, _
                                         "Apply Visit Template")
                    ' Yes replaces the existing lines and No appends to them.
                    If resp <> MsgBoxResult.Cancel Then
                        ApplyAutoCodes(Me.CmAutoCodes.Value, dFrom, dTo, resp = MsgBoxResult.Yes)
                    End If
                End If
                End Using
            End If
        End If
    End Sub
    Private Sub ApplyAutoCodes(ByVal id As Integer, ByVal dFrom As Date, ByVal dTo As Date,
                               Optional replaceExistingLines As Boolean = True)
        Dim rw As DataRow = Main.DM.AutoCodes.GetRowById(id)
        ' An unknown template id leaves the form unchanged.
        If Not rw Is Nothing Then
            Me.CmPrincipalDiagnos.Value = rw("IDPRINCIPLEDIAG")
            Me.CmAdmitDXDiagnos.Value = rw("IDADMITDIAG")
            Dim dv As DataView = Main.DM.GetData("SELECT * FROM claimsautocodestransact where idclaimsautocodes = " & id.ToString)
            If Not dv Is Nothing Then
                If replaceExistingLines Then
                    ' Deleting the first row until none remain relies on each deleted row leaving
                    ' the view, so the count shrinks on every pass.
                    While Me.dvTransact.Count > 0
                        Me.dvTransact(0).Delete()
                    End While
                End If

                Dim lineDate As Date
                Dim tmpRwTransact As DataRow
                ' The range is inclusive: from the 1st to the 3rd gives 3 days, and a 2-line
                ' template then adds 6 lines. If dTo is before dFrom, no lines are added, though
                ' replacement has already cleared the old ones.
                For day As Integer = 0 To CInt(DateDiff(DateInterval.Day, dFrom, dTo))
                    lineDate = dFrom.AddDays(day)
                    For i As Integer = 0 To dv.Count - 1
                        tmpRwTransact = Me.GetNewRowTransact()
                        tmpRwTransact("SERVFROM") = lineDate
                        tmpRwTransact("IDUBCODE") = dv(i)("IDHPPSCODE")
                        ' Each code text is looked up from its id, so the new row carries both the
                        ' id and the code.
                        tmpRwTransact("HPPSCODE") = Main.DM.UBCodes.GetUBCode(CInt(dv(i)("IDHPPSCODE"))).Code
                        tmpRwTransact("IDUBREV") = dv(i)("IDREVCODE")
                        tmpRwTransact("REVCODE") = Main.DM.UBRevs.GetUBRev(CInt(dv(i)("IDREVCODE"))).Code
                        tmpRwTransact("IDMODIF1") = dv(i)("IDMODIF1")
                        tmpRwTransact("MODIF1") = Main.DM.Modifier.GetCodeById(CInt(dv(i)("IDMODIF1")))
                        tmpRwTransact("IDMODIF2") = dv(i)("IDMODIF2")
                        tmpRwTransact("MODIF2") = Main.DM.Modifier.GetCodeById(CInt(dv(i)("IDMODIF2")))
                        tmpRwTransact("IDMODIF3") = dv(i)("IDMODIF3")
                        tmpRwTransact("MODIF3") = Main.DM.Modifier.GetCodeById(CInt(dv(i)("IDMODIF3")))
                        tmpRwTransact("UNITSDAYS") = dv(i)("UNITS")
                        tmpRwTransact("UNITSCHARG") = dv(i)("DOLLARS")
                        tmpRwTransact("NONCVRCHRG") = dv(i)("NONCOVERED")
                        ' Every template line gets ID 0, unlike UpdateRowTransact, which copies
                        ' the ID it is given.
                        tmpRwTransact("ID") = 0
                        SetRowTransact(tmpRwTransact)
                    Next
                Next
                ' The total is recalculated once, after all template lines are added.
                UpdateTotalCharge()
            End If
        End If
    End Sub

    Private Sub BtChangeMonth_Click(sender As Object, e As System.EventArgs) Handles BtChangeMonth.Click
        If Not Me.CmbMonths.SelectedItem Is Nothing Then
            Dim mnth As String = Me.CmbMonths.SelectedItem.ToString
            If mnth.Trim.Length = 0 Then Exit Sub
            Dim dt As Date
            ' Each line keeps its own year, so lines from different years move to the chosen month
            ' within their own years.
            For i As Integer = 0 To dvTransact.Count - 1
                dt = CDate(dvTransact(i)("SERVFROM"))
                ' Year and day are kept. A day missing from the target month, such as the 31st
                ' moved to month 2, becomes the last day of that month. The month item must
                ' convert to a number from 1 to 12.
                dvTransact(i)("SERVFROM") = New Date(Year(dt), CInt(mnth), Math.Min(dt.Day, Date.DaysInMonth(Year(dt), CInt(mnth))))
            Next
        End If
    End Sub
End Class
