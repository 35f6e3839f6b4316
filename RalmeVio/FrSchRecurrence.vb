''' <summary>
''' Edits one recurrence rule, held in arRec.ItemLast, for either a patient's appointments or a
''' slot-type range. Each constructor sets its fields before calling FormNew. FormNew sets the
''' title, then LoadData copies ItemLast into the controls, then SetControls enables controls to
''' match the chosen frequency and end mode. The Ch click handlers make the frequency boxes and the
''' end boxes behave as exclusive groups. Save validates the input and writes the controls back into
''' ItemLast. In appointment mode it then persists through arRec, while in slot-type mode it only
''' returns OK so the caller can read arRec.
''' </summary>
Public Class FrSchRecurrence
    Inherits RalmeVio.bsFormRf

    Public arRec As arRecurrences
    Public SchProvDay As SchProvDay
    Public IsSlotTypeRangeMode As Boolean = False
    Private SlotTypeRangeName As String = ""

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        FormNew()
    End Sub

    ''' <summary>
    ''' arRec and SchProvDay are assigned before FormNew because FormNew, LoadData and SetControls
    ''' all read arRec.ItemLast.
    ''' </summary>
    Public Sub New(ByVal oarRec As arRecurrences,
        ByVal oSchProvDay As SchProvDay)
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        arRec = oarRec
        SchProvDay = oSchProvDay
        FormNew()
    End Sub

    ''' <summary>
    ''' Builds its own arRecurrences rather than taking one. LoadPatientData with the empty id must
    ''' leave an ItemLast, which is then given defaults: a daily rule on every weekday, spanning
    ''' only dRangeDate, ending after 3 occurrences. IsSlotTypeRangeMode is set before FormNew so
    ''' that the title, the time combos and the disabled buttons follow slot-type mode.
    ''' </summary>
    Public Sub New(ByVal sSlotTypeName As String,
                   ByVal dRangeDate As Date,
                   ByVal nTimeFrom As Integer,
                   ByVal nTimeTo As Integer,
                   ByVal oSchProvDay As SchProvDay)
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        IsSlotTypeRangeMode = True
        SlotTypeRangeName = sSlotTypeName
        SchProvDay = oSchProvDay

        arRec = New arRecurrences()
        arRec.LoadPatientData(Main.C_ID_EMPTY, 0)
        arRec.ItemLast.AppFr = nTimeFrom
        arRec.ItemLast.AppTo = nTimeTo
        arRec.ItemLast.RangeFr = dRangeDate
        arRec.ItemLast.RangeTo = dRangeDate

        arRec.ItemLast.IsDaily = True
        arRec.ItemLast.IsWeekly = False
        arRec.ItemLast.IsMonthly = False
        arRec.ItemLast.IsYearly = False

        arRec.ItemLast.IsSun = True
        arRec.ItemLast.IsMon = True
        arRec.ItemLast.IsTue = True
        arRec.ItemLast.IsWed = True
        arRec.ItemLast.IsThu = True
        arRec.ItemLast.IsFri = True
        arRec.ItemLast.IsSat = True

        arRec.ItemLast.IsEndAfter = True
        arRec.ItemLast.Occur = 3

        FormNew()

    End Sub

    Private Sub FormNew()
        ' The wait cursor stays until Form_Shown resets it, so it covers loading the controls.
        Cursor = Cursors.WaitCursor

        If IsSlotTypeRangeMode Then
            Text = "Slot Type Recurrence, " + SlotTypeRangeName + ", " + arRec.ItemLast.RangeFr.Date.ToShortDateString
        Else
            Text = "Appointment Recurrence, " + arRec.PatPAN + " " + arRec.PatFullName + ", " + arRec.ItemLast.RangeFr.Date.ToShortDateString + ", " + arRec.ProvFullName
        End If

        LoadData()
        SetControls()
        Main.WaitDelete()
    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Cursor = Cursors.Default
        ChDaily.Focus()
    End Sub

    ''' <summary>
    ''' The blocks are independent Ifs, so if several frequency boxes were ever checked, the last
    ''' matching block decides. Only Weekly enables the interval box and the weekday boxes. Monthly,
    ''' Yearly and Daily leave them disabled, and their click handlers check every weekday.
    ''' </summary>
    Private Sub SetControls()

        If ChDaily.Checked = True Then
            TxRecur.Enabled = False
            ChSunday.Enabled = False
            ChMonday.Enabled = False
            ChTuesday.Enabled = False
            ChWednesday.Enabled = False
            ChThursday.Enabled = False
            ChFriday.Enabled = False
            ChSaturday.Enabled = False
        End If

        If ChWeekly.Checked = True Then
            TxRecur.Enabled = True
            ChSunday.Enabled = True
            ChMonday.Enabled = True
            ChTuesday.Enabled = True
            ChWednesday.Enabled = True
            ChThursday.Enabled = True
            ChFriday.Enabled = True
            ChSaturday.Enabled = True
        End If

        If ChMonthly.Checked = True Then
            TxRecur.Enabled = False
            ChSunday.Enabled = False
            ChMonday.Enabled = False
            ChTuesday.Enabled = False
            ChWednesday.Enabled = False
            ChThursday.Enabled = False
            ChFriday.Enabled = False
            ChSaturday.Enabled = False
        End If

        If ChYearly.Checked = True Then
            TxRecur.Enabled = False
            ChSunday.Enabled = False
            ChMonday.Enabled = False
            ChTuesday.Enabled = False
            ChWednesday.Enabled = False
            ChThursday.Enabled = False
            ChFriday.Enabled = False
            ChSaturday.Enabled = False
        End If

        If ChNoEnd.Checked = True Then
            TxOccurances.Enabled = False
            CmRangeTo.Enabled = False
        End If

        If ChEndAfter.Checked = True Then
            ' ChEndAfter_Click restores the stored Occur. End by blanks the count, and No end
            ' keeps whatever ChNoEnd_Click wrote.
            TxOccurances.Enabled = True
            CmRangeTo.Enabled = False
        End If

        ' Blanking the count also runs when LoadData has restored an End-by rule, so the stored
        ' Occur is not shown in that case.
        If ChEndBy.Checked = True Then
            TxOccurances.Text = ""
            TxOccurances.Enabled = False
            CmRangeTo.Enabled = True
        End If

        ' Delete needs an existing item and the ENSCH edit right. Slot-type mode then overrides
        ' this below, and also blocks Monthly and Yearly.
        If arRec.ItemLast.IsNew Then
            BtDelete.Enabled = False
        Else
            BtDelete.Enabled = Main.SC.GetRight("ENSCH").CanEdit
        End If

        If IsSlotTypeRangeMode Then
            BtDelete.Enabled = False
            ChMonthly.Enabled = False
            ChYearly.Enabled = False
        End If

        BtSave.Enabled = Main.SC.GetRight("ENSCH").CanEdit

    End Sub

    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click

        ' The nested checks reach the message only when Daily is off and all seven weekday boxes
        ' are clear. Monthly and Yearly pass because their handlers check every weekday. In
        ' practice only Weekly can fail here.
        If ChDaily.Checked = False Then
            If ChSunday.Checked = False Then
                If ChMonday.Checked = False Then
                    If ChTuesday.Checked = False Then
                        If ChWednesday.Checked = False Then
                            If ChThursday.Checked = False Then
                                If ChFriday.Checked = False Then
                                    If ChSaturday.Checked = False Then
                                        MsgBox("Please select day of week.", MsgBoxStyle.Information, Main.C_MED)
                                        ChMonday.Focus()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' The count is limited to 1..100 only for End after. No end and End by skip this check,
        ' even though their text is still read into Occur below.
        If ChEndAfter.Checked = True Then
            Dim nOccurances As Integer = Main.GetIntegerFromString(TxOccurances.Text)
            If nOccurances < 1 Then
                MsgBox("Check occurances!", MsgBoxStyle.Exclamation, Main.C_MED)
                TxOccurances.Focus()
                Exit Sub
            End If
            If nOccurances > 100 Then
                MsgBox("Too many occurances!", MsgBoxStyle.Exclamation, Main.C_MED)
                TxOccurances.Focus()
                Exit Sub
            End If
        End If

        Dim nRecur As Integer
        ' The interval is parsed even when its box is disabled. LoadData filled it from Recur, so
        ' it normally parses. No range is enforced, so a value of 0 or a negative value is
        ' accepted.
        If Not Integer.TryParse(TxRecur.Text.Trim, nRecur) Then
            MsgBox("Check recurrence!", MsgBoxStyle.Exclamation, Main.C_MED)
            TxRecur.Focus()
            Exit Sub
        End If

        Main.WaitShow()

        arRec.ItemLast.IsDaily = ChDaily.Checked
        arRec.ItemLast.IsWeekly = ChWeekly.Checked
        arRec.ItemLast.IsMonthly = ChMonthly.Checked
        arRec.ItemLast.IsYearly = ChYearly.Checked
        arRec.ItemLast.Recur = nRecur
        ' Daily forces all seven days on, whatever the disabled weekday boxes show.
        If ChDaily.Checked = True Then
            arRec.ItemLast.IsSun = True
            arRec.ItemLast.IsMon = True
            arRec.ItemLast.IsTue = True
            arRec.ItemLast.IsWed = True
            arRec.ItemLast.IsThu = True
            arRec.ItemLast.IsFri = True
            arRec.ItemLast.IsSat = True
        Else
            arRec.ItemLast.IsSun = ChSunday.Checked
            arRec.ItemLast.IsMon = ChMonday.Checked
            arRec.ItemLast.IsTue = ChTuesday.Checked
            arRec.ItemLast.IsWed = ChWednesday.Checked
            arRec.ItemLast.IsThu = ChThursday.Checked
            arRec.ItemLast.IsFri = ChFriday.Checked
            arRec.ItemLast.IsSat = ChSaturday.Checked
        End If
        arRec.ItemLast.AppFr = CmAppFr.ValueMinutes
        arRec.ItemLast.AppTo = CmAppTo.ValueMinutes
        ' The dates are read back from the combo strings, so a stored date outside the window
        ' built in LoadData is saved as the fallback day instead.
        arRec.ItemLast.RangeFr = Main.GetDateFromString(CStr(CmRangeFr.Items(CmRangeFr.SelectedIndex)))
        arRec.ItemLast.RangeTo = Main.GetDateFromString(CStr(CmRangeTo.Items(CmRangeTo.SelectedIndex)))
        arRec.ItemLast.IsNoEnd = ChNoEnd.Checked
        arRec.ItemLast.IsEndAfter = ChEndAfter.Checked
        arRec.ItemLast.IsEndBy = ChEndBy.Checked
        ' For No end this is the MaxSchedules text written by ChNoEnd_Click. For End by it is the
        ' blank text left by SetControls.
        arRec.ItemLast.Occur = Main.GetIntegerFromString(TxOccurances.Text)

        ' Slot-type mode stops after updating ItemLast and persists nothing. The caller must check
        ' for DialogResult.OK and read arRec.ItemLast itself.
        If IsSlotTypeRangeMode Then
            Main.WaitDelete()
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
            Exit Sub
        End If

        arRec.SavePatientData(arRec.ItemLast)
        Main.WaitDelete()
        ' The confirmation and the schedule refresh happen only when at least one schedule was
        ' saved. The form closes either way.
        If arRec.SavedSchedules > 0 Then
            MsgBox("Saved " + arRec.SavedSchedules.ToString + " schedules for patient " + arRec.PatFullName,
                   MsgBoxStyle.Information, Main.C_ZENTEVEL)
            Main.RF.RefreshData(Main.RF.C_Schedules, 1)
        End If

        Close()
    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' FrIsDelete returns OK to delete the whole series or Retry to delete from this item forward.
    ''' Any other result leaves the form open with nothing deleted.
    ''' </summary>
    Private Sub BtDelete_Click(sender As Object, e As EventArgs) Handles BtDelete.Click
        Dim r As DialogResult
        Dim sp As String = arRec.PatFullName
        Dim fr As New FrIsDelete()
        r = fr.ShowDialog()
        If r = Windows.Forms.DialogResult.OK Then
            arRec.DeletePatientDataWhole(arRec.ItemLast)
            Main.RF.RefreshData(Main.RF.C_Schedules, -1)
            Close()
        End If

        If r = Windows.Forms.DialogResult.Retry Then
            arRec.DeletePatientDataForward(arRec.ItemLast)
            Main.RF.RefreshData(Main.RF.C_Schedules, -1)
            Close()
        End If

    End Sub

    ''' <summary>
    ''' The IsLoaded guard keeps these handlers inert while LoadData fills the controls. Weekly,
    ''' unlike Daily, Monthly and Yearly, keeps the current weekday selection so the user can edit
    ''' it.
    ''' </summary>
    Private Sub ChDaily_Click(sender As Object, e As EventArgs) Handles ChDaily.Click
        If IsLoaded Then
            ChDaily.Checked = True
            ChWeekly.Checked = False
            ChMonthly.Checked = False
            ChYearly.Checked = False
            ChSunday.Checked = True
            ChMonday.Checked = True
            ChTuesday.Checked = True
            ChWednesday.Checked = True
            ChThursday.Checked = True
            ChFriday.Checked = True
            ChSaturday.Checked = True
            SetControls()
        End If

    End Sub

    Private Sub ChWeekly_Click(sender As Object, e As EventArgs) Handles ChWeekly.Click
        If IsLoaded Then
            ChDaily.Checked = False
            ChWeekly.Checked = True
            ChMonthly.Checked = False
            ChYearly.Checked = False
            SetControls()
        End If

    End Sub

    Private Sub ChMonthly_Click(sender As Object, e As EventArgs) Handles ChMonthly.Click
        If IsLoaded Then
            ChDaily.Checked = False
            ChWeekly.Checked = False
            ChMonthly.Checked = True
            ChYearly.Checked = False
            ChSunday.Checked = True
            ChMonday.Checked = True
            ChTuesday.Checked = True
            ChWednesday.Checked = True
            ChThursday.Checked = True
            ChFriday.Checked = True
            ChSaturday.Checked = True
            SetControls()
        End If

    End Sub

    Private Sub ChYearly_Click(sender As Object, e As EventArgs) Handles ChYearly.Click
        If IsLoaded Then
            ChDaily.Checked = False
            ChWeekly.Checked = False
            ChMonthly.Checked = False
            ChYearly.Checked = True
            ChSunday.Checked = True
            ChMonday.Checked = True
            ChTuesday.Checked = True
            ChWednesday.Checked = True
            ChThursday.Checked = True
            ChFriday.Checked = True
            ChSaturday.Checked = True
            SetControls()
        End If

    End Sub

    Private Sub ChNoEnd_Click(sender As Object, e As EventArgs) Handles ChNoEnd.Click
        If IsLoaded Then
            ChNoEnd.Checked = True
            ChEndAfter.Checked = False
            ChEndBy.Checked = False
            ' No end shows arRec.MaxSchedules in the occurrence box, and that value is what Save
            ' stores as Occur.
            TxOccurances.Text = arRec.MaxSchedules.ToString
            SetControls()
        End If

    End Sub

    Private Sub ChEndAfter_Click(sender As Object, e As EventArgs) Handles ChEndAfter.Click
        If IsLoaded Then
            ChNoEnd.Checked = False
            ChEndAfter.Checked = True
            ChEndBy.Checked = False
            ' Restores the Occur value held in ItemLast, not what was typed before switching away.
            ' ItemLast only changes on Save.
            TxOccurances.Text = arRec.ItemLast.Occur.ToString
            SetControls()
        End If

    End Sub

    Private Sub ChEndBy_Click(sender As Object, e As EventArgs) Handles ChEndBy.Click
        If IsLoaded Then
            ChNoEnd.Checked = False
            ChEndAfter.Checked = False
            ChEndBy.Checked = True
            SetControls()
        End If

    End Sub

    Public Overrides Sub RePos()
    End Sub

    Private Sub LoadData()
        Dim dDate As Date
        Dim nInd As Integer
        Dim nCmInd As Integer

        ' IsLoaded is cleared while the controls are filled and set again at the end, so the click
        ' handlers ignore the programmatic changes.
        IsLoaded = False

        ChDaily.Checked = arRec.ItemLast.IsDaily
        ChWeekly.Checked = arRec.ItemLast.IsWeekly
        ChMonthly.Checked = arRec.ItemLast.IsMonthly
        ChYearly.Checked = arRec.ItemLast.IsYearly
        TxRecur.Text = arRec.ItemLast.Recur.ToString

        ChSunday.Checked = arRec.ItemLast.IsSun
        ChMonday.Checked = arRec.ItemLast.IsMon
        ChTuesday.Checked = arRec.ItemLast.IsTue
        ChWednesday.Checked = arRec.ItemLast.IsWed
        ChThursday.Checked = arRec.ItemLast.IsThu
        ChFriday.Checked = arRec.ItemLast.IsFri
        ChSaturday.Checked = arRec.ItemLast.IsSat

        ' Both time combos use the same block size from Main.SH. Appointment mode also passes the
        ' provider day to ReLoadData, while slot-type mode loads the combos from the stored
        ' minutes alone.
        CmAppFr.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmAppTo.IntervalMinutes = Main.SH.TimeBlockMinutes
        If IsSlotTypeRangeMode Then
            CmAppFr.ReLoadData(arRec.ItemLast.AppFr)
            CmAppTo.ReLoadData(arRec.ItemLast.AppTo)
        Else
            CmAppFr.ReLoadData(arRec.ItemLast.AppFr, Me.SchProvDay)
            CmAppTo.ReLoadData(arRec.ItemLast.AppTo, Me.SchProvDay)
        End If

        ' Each combo gets 201 dates, from today-100 to today+100. Item i is today - 100 + i, so
        ' index 100 is today. If the stored start date is not in the window, index 100 (today) is
        ' selected instead.
        dDate = Date.Today.AddDays(-100)
        nCmInd = -1
        nInd = 0
        Do
            CmRangeFr.Items.Add(dDate.ToShortDateString)
            If dDate.Date = arRec.ItemLast.RangeFr.Date Then
                nCmInd = nInd
            End If
            dDate = dDate.AddDays(1)
            nInd += 1
        Loop While nInd <= 200
        If nCmInd > -1 Then
            CmRangeFr.SelectedIndex = nCmInd
        Else
            CmRangeFr.SelectedIndex = 100
        End If

        dDate = Date.Today.AddDays(-100)
        nCmInd = -1
        nInd = 0
        Do
            CmRangeTo.Items.Add(dDate.ToShortDateString)
            If dDate.Date = arRec.ItemLast.RangeTo.Date Then
                nCmInd = nInd
            End If
            dDate = dDate.AddDays(1)
            nInd += 1
        Loop While nInd <= 200
        If nCmInd > -1 Then
            CmRangeTo.SelectedIndex = nCmInd
        Else
            ' The fallback end date is index 102, which is today + 2. For example, if RangeTo lies
            ' 150 days back, the combo shows the day after tomorrow, and Save would store that
            ' date.
            CmRangeTo.SelectedIndex = 102
        End If

        ' The end-mode boxes and the count are restored after the date combos. SetControls, called
        ' next from FormNew, then enables the matching controls.
        ChNoEnd.Checked = arRec.ItemLast.IsNoEnd
        ChEndAfter.Checked = arRec.ItemLast.IsEndAfter
        ChEndBy.Checked = arRec.ItemLast.IsEndBy
        TxOccurances.Text = arRec.ItemLast.Occur.ToString

        IsLoaded = True
    End Sub

    ''' <summary>
    ''' When the window handle is destroyed, Main.RF.Close is given this form, whichever button
    ''' closed it.
    ''' </summary>
    Private Sub Form_HandleDestroyed(sender As Object, e As EventArgs) Handles MyBase.HandleDestroyed
        Main.RF.Close(Me)
    End Sub

End Class
