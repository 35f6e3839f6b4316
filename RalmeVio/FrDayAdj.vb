''' <summary>
''' Lets the user set one provider's hours for a single date as a day off, as the provider's default
''' hours, or as an adjusted day with a work span and up to three breaks. Construction loads the
''' time dropdowns, the provider setup and any stored adjustment through Main.SH, sets which
''' controls are editable, and only then sets IsLoaded so events start doing work. Each edit copies
''' the controls into the shared Main.SH.ProvTemp record to recompute the hours shown. Save writes
''' rwDayAdj back through Main.SH, and closing refreshes the provider data when something was saved.
''' </summary>
Public Class FrDayAdj
    Inherits bsForm

    ''' <summary>
    ''' Provider key passed to Main.SH when the setup and the adjustment are read and when the
    ''' adjustment is saved.
    ''' </summary>
    Public IdProv As Integer
    ''' <summary>
    ''' Date of the adjustment; together with IdProv it picks the record read in LoadData and
    ''' written in BtSave_Click.
    ''' </summary>
    Public DayDate As Date
    Public ProvName As String
    ''' <summary>
    ''' Adjustment record read in LoadData; BtSave_Click overwrites its flags and minutes and hands
    ''' it back to Main.SH.
    ''' </summary>
    Public rwDayAdj As rwDayAdj
    ''' <summary>
    ''' Provider setup read in LoadData; ControlsLoadDefault fills the controls from it.
    ''' </summary>
    Public rwProvSetup As rwProvSetup
    ''' <summary>
    ''' Stays False until FormNew has finished loading, and is cleared for a while by the Controls*
    ''' loaders. While False, the radio and time handlers and CalcHours do nothing, so values set
    ''' from code start no reloads or recalculations.
    ''' </summary>
    Private IsLoaded As Boolean = False
    ''' <summary>
    ''' Set only after a successful save, so Cancel or closing without saving skips the refresh in
    ''' Form_HandleDestroyed.
    ''' </summary>
    Private IsDataChanged As Boolean = False

    ''' <summary>
    ''' With no arguments, FormNew runs with IdProv at 0 and DayDate at the default Date value.
    ''' </summary>
    Public Sub New()

        ' This is the designer's call.
        InitializeComponent()

        ' This is our procedure form initialization Call.
        FormNew()

    End Sub

    Public Sub New(ByVal nIdProv As Integer, ByVal sProvName As String, ByVal dDate As Date)

        ' The fields are assigned before FormNew runs, because LoadData uses IdProv and DayDate to
        ' read the setup and the adjustment.
        IdProv = nIdProv
        ProvName = sProvName
        DayDate = dDate
        Me.Text = "Adjust " & DayDate.ToShortDateString & " for provider " & ProvName

        ' This is the designer's call.
        InitializeComponent()

        ' This is our procedure form initialization Call.
        FormNew()

    End Sub

    ''' <summary>
    ''' The order matters: LoadData fills the controls, and SetControls then sets what is editable.
    ''' SetControls already calls CalcHours, but that call does nothing while IsLoaded is False. The
    ''' wait cursor set here is reset in Form_Shown.
    ''' </summary>
    Private Sub FormNew()

        ' Set Wait cursor
        Me.Cursor = Cursors.WaitCursor

        ' Load data
        LoadData()

        ' Load and Set controls
        SetControls()

        ' Events are turned on only now, so the CheckedChanged and SelectedIndexChanged events
        ' raised during LoadData did not reload controls or recalculate. The explicit CalcHours
        ' below is therefore the first one to run.
        IsLoaded = True

        ' Calculate Total hours
        CalcHours()

        ' Remove wait
        Main.WaitDelete()

    End Sub

    ' When form is shown for the first time
    '--------------------------------------
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' Remove cursor
        Me.Cursor = Cursors.Default

        ' Set focus 
        ChWorkTime.Focus()

    End Sub

    ' Set control properties controls  
    '-----------------------------
    Private Sub SetControls()

        ' Only one of the three radio buttons is expected to be checked. If none is, for example
        ' because the stored record has no flag set, no branch runs and the controls keep their
        ' designer state.
        If RbDayOff.Checked Then

            CmWorkTimeFr.ReadOnlyAndDisabled = True
            CmWorkTimeTo.ReadOnlyAndDisabled = True

            ChBreak1.Enabled = False
            ChBreak2.Enabled = False
            ChBreak3.Enabled = False

            CmBreak1Fr.ReadOnlyAndDisabled = True
            CmBreak2Fr.ReadOnlyAndDisabled = True
            CmBreak3Fr.ReadOnlyAndDisabled = True

            CmBreak1To.ReadOnlyAndDisabled = True
            CmBreak2To.ReadOnlyAndDisabled = True
            CmBreak3To.ReadOnlyAndDisabled = True

        End If

        ' Default hours come from the provider setup, so every time control is locked, including
        ' the work-time checkbox.
        If RbDefault.Checked Then

            ChWorkTime.Enabled = False
            CmWorkTimeFr.ReadOnlyAndDisabled = True
            CmWorkTimeTo.ReadOnlyAndDisabled = True

            ChBreak1.Enabled = False
            ChBreak2.Enabled = False
            ChBreak3.Enabled = False

            CmBreak1Fr.ReadOnlyAndDisabled = True
            CmBreak2Fr.ReadOnlyAndDisabled = True
            CmBreak3Fr.ReadOnlyAndDisabled = True

            CmBreak1To.ReadOnlyAndDisabled = True
            CmBreak2To.ReadOnlyAndDisabled = True
            CmBreak3To.ReadOnlyAndDisabled = True

        End If

        ' In an adjusted day, each time pair is editable only while its checkbox is checked. The
        ' nested Ifs override the unlock just above for unchecked items.
        If RbDayAdj.Checked Then

            CmWorkTimeFr.ReadOnlyAndDisabled = False
            CmWorkTimeTo.ReadOnlyAndDisabled = False
            ChWorkTime.Enabled = True

            If ChWorkTime.Checked Then
                CmWorkTimeFr.ReadOnlyAndDisabled = False
                CmWorkTimeTo.ReadOnlyAndDisabled = False
            Else
                CmWorkTimeFr.ReadOnlyAndDisabled = True
                CmWorkTimeTo.ReadOnlyAndDisabled = True
            End If

            ChBreak1.Enabled = True
            ChBreak2.Enabled = True
            ChBreak3.Enabled = True

            If ChBreak1.Checked Then
                CmBreak1Fr.ReadOnlyAndDisabled = False
                CmBreak1To.ReadOnlyAndDisabled = False
            Else
                CmBreak1Fr.ReadOnlyAndDisabled = True
                CmBreak1To.ReadOnlyAndDisabled = True
            End If
            If ChBreak2.Checked Then
                CmBreak2Fr.ReadOnlyAndDisabled = False
                CmBreak2To.ReadOnlyAndDisabled = False
            Else
                CmBreak2Fr.ReadOnlyAndDisabled = True
                CmBreak2To.ReadOnlyAndDisabled = True
            End If
            If ChBreak3.Checked Then
                CmBreak3Fr.ReadOnlyAndDisabled = False
                CmBreak3To.ReadOnlyAndDisabled = False
            Else
                CmBreak3Fr.ReadOnlyAndDisabled = True
                CmBreak3To.ReadOnlyAndDisabled = True
            End If

        End If

        ' Calculate Total hours
        CalcHours()

    End Sub

    ''' <summary>
    ''' All three mode flags are cleared first, so exactly the checked radio's flag ends up set. In
    ''' day-off and default modes, the break and work-time flags are turned off, but the stored
    ''' minute values are left as they were in the record.
    ''' </summary>
    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click

        ' Clear flags
        rwDayAdj.IsDayOff = False
        rwDayAdj.IsDefault = False
        rwDayAdj.IsDayAdj = False

        ' Day Off
        If RbDayOff.Checked Then
            rwDayAdj.IsDayOff = True
            rwDayAdj.IsBreak1 = False
            rwDayAdj.IsBreak2 = False
            rwDayAdj.IsBreak3 = False
            rwDayAdj.IsWorkTime = False
        End If

        ' Use default hours
        If RbDefault.Checked Then
            rwDayAdj.IsDefault = True
            rwDayAdj.IsBreak1 = False
            rwDayAdj.IsBreak2 = False
            rwDayAdj.IsBreak3 = False
            rwDayAdj.IsWorkTime = False
        End If

        ' Adjust work day
        If RbDayAdj.Checked Then
            rwDayAdj.IsDayAdj = True
            rwDayAdj.IsBreak1 = ChBreak1.Checked
            rwDayAdj.IsBreak2 = ChBreak2.Checked
            rwDayAdj.IsBreak3 = ChBreak3.Checked
            rwDayAdj.IsWorkTime = ChWorkTime.Checked

            ' All six break times are copied even for unchecked breaks. Those combos were cleared
            ' to index -1 by their checkbox handler, so whatever ValueMinutes gives for no
            ' selection is saved.
            rwDayAdj.WorkTimeFr = CmWorkTimeFr.ValueMinutes
            rwDayAdj.WorkTimeTo = CmWorkTimeTo.ValueMinutes

            rwDayAdj.Break1Fr = CmBreak1Fr.ValueMinutes
            rwDayAdj.Break1To = CmBreak1To.ValueMinutes
            rwDayAdj.Break2Fr = CmBreak2Fr.ValueMinutes
            rwDayAdj.Break2To = CmBreak2To.ValueMinutes
            rwDayAdj.Break3Fr = CmBreak3Fr.ValueMinutes
            rwDayAdj.Break3To = CmBreak3To.ValueMinutes
        End If

        Main.SH.SaveDayAdjustment(IdProv, rwDayAdj, DayDate)
        IsDataChanged = True

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    ' Day Off - Clear hours
    Private Sub RbDayOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbDayOff.CheckedChanged
        ' CheckedChanged fires both for the radio being unchecked and for the one being checked.
        ' Only the newly checked one reloads the controls, but SetControls runs on both.
        If IsLoaded Then
            If RbDayOff.Checked Then
                ControlsClear()
            End If
            SetControls()
        End If
    End Sub

    ' Use default hours - Load default hours
    Private Sub RbDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbDefault.CheckedChanged
        If IsLoaded Then
            If RbDefault.Checked Then
                ControlsLoadDefault()
            End If
            SetControls()
        End If
    End Sub

    ' Day adjust
    Private Sub RbDayAdj_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbDayAdj.CheckedChanged
        If IsLoaded Then
            If RbDayAdj.Checked Then
                ControlsLoadDayAdj()
            End If
            SetControls()
        End If
    End Sub

    ''' <summary>
    ''' This handler, like the other checkbox handlers, has no IsLoaded guard, so it also runs while
    ''' the Controls* loaders set the checkboxes. Clearing happens there before the loaders assign
    ''' times, so the loaded values survive. Any recalculation still waits for IsLoaded, because it
    ''' goes through SetControls and CalcHours.
    ''' </summary>
    Private Sub ChBreak1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChBreak1.CheckedChanged
        If Not ChBreak1.Checked Then
            ' Clear not-checked Break
            CmBreak1Fr.SelectedIndex = -1
            CmBreak1To.SelectedIndex = -1
        End If
        SetControls()
    End Sub

    Private Sub ChBreak2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChBreak2.CheckedChanged
        If Not ChBreak2.Checked Then
            ' Clear not-checked Break
            CmBreak2Fr.SelectedIndex = -1
            CmBreak2To.SelectedIndex = -1
        End If
        SetControls()
    End Sub

    Private Sub ChBreak3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChBreak3.CheckedChanged
        If Not ChBreak3.Checked Then
            ' Clear not-checked Break
            CmBreak3Fr.SelectedIndex = -1
            CmBreak3To.SelectedIndex = -1
        End If
        SetControls()
    End Sub

    Private Sub ChWorkTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChWorkTime.CheckedChanged
        SetControls()
    End Sub

    ''' <summary>
    ''' Keeps the end time from coming before the start by index. For example, start index 5 with
    ''' end index 3 moves the end to 5. That change raises the end combo's own event, which
    ''' recalculates a second time.
    ''' </summary>
    Private Sub CmWorkTimeFr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmWorkTimeFr.SelectedIndexChanged
        If IsLoaded Then
            If CmWorkTimeFr.SelectedIndex > CmWorkTimeTo.SelectedIndex Then
                CmWorkTimeTo.SelectedIndex = CmWorkTimeFr.SelectedIndex
            End If
            CalcHours()
        End If
    End Sub

    Private Sub CmWorkTimeTo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmWorkTimeTo.SelectedIndexChanged
        If IsLoaded Then
            CalcHours()
        End If
    End Sub
    Private Sub CmBreak1Fr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmBreak1Fr.SelectedIndexChanged
        If IsLoaded Then
            ' The Items.Count test keeps the new end index in range. For example, a start index of
            ' 10 with 8 end items leaves the end unchanged. An empty end (index -1) with start
            ' index 0 moves the end to 0.
            If CmBreak1Fr.SelectedIndex > CmBreak1To.SelectedIndex AndAlso CmBreak1To.Items.Count > CmBreak1Fr.SelectedIndex Then
                CmBreak1To.SelectedIndex = CmBreak1Fr.SelectedIndex
            End If
            CalcHours()
        End If
    End Sub

    ' Break 2 Fr
    Private Sub CmBreak2Fr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmBreak2Fr.SelectedIndexChanged
        If IsLoaded Then
            If CmBreak2Fr.SelectedIndex > CmBreak2To.SelectedIndex AndAlso CmBreak2To.Items.Count > CmBreak2Fr.SelectedIndex Then
                CmBreak2To.SelectedIndex = CmBreak2Fr.SelectedIndex
            End If
            CalcHours()
        End If
    End Sub

    ' Break 3 Fr
    Private Sub CmBreak3Fr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmBreak3Fr.SelectedIndexChanged
        If IsLoaded Then
            If CmBreak3Fr.SelectedIndex > CmBreak3To.SelectedIndex AndAlso CmBreak3To.Items.Count > CmBreak3Fr.SelectedIndex Then
                CmBreak3To.SelectedIndex = CmBreak3Fr.SelectedIndex
            End If
            CalcHours()
        End If
    End Sub

    ' Break 1 To
    Private Sub CmBreak1To_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmBreak1To.SelectedIndexChanged
        If IsLoaded Then
            CalcHours()
        End If
    End Sub

    ' Break 2 To
    Private Sub CmBreak2To_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmBreak2To.SelectedIndexChanged
        If IsLoaded Then
            CalcHours()
        End If
    End Sub

    ' Break 3 To
    Private Sub CmBreak3To_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmBreak3To.SelectedIndexChanged
        If IsLoaded Then
            CalcHours()
        End If
    End Sub

    ' Load data to work file
    '-----------------------
    Private Function LoadData() As Boolean

        ' Load Work Time dropdowns
        '----------------------------
        CmWorkTimeFr.IsAddFirstTimeBlock = True
        CmWorkTimeFr.IsAddLastTimeBlock = False
        CmWorkTimeFr.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmWorkTimeFr.ReLoadData(Main.SH.WorkTimeFr)

        CmWorkTimeTo.IsAddFirstTimeBlock = False
        CmWorkTimeTo.IsAddLastTimeBlock = True
        CmWorkTimeTo.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmWorkTimeTo.ReLoadData(Main.SH.WorkTimeTo)

        ' Load Break1 dropdowns
        CmBreak1Fr.IsEmptyValue = True
        CmBreak1Fr.IsAddFirstTimeBlock = True
        CmBreak1Fr.IsAddLastTimeBlock = False
        CmBreak1Fr.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmBreak1Fr.MinutesFr = CmWorkTimeFr.ValueMinutes
        CmBreak1Fr.MinutesTo = CmWorkTimeTo.ValueMinutes
        CmBreak1Fr.ReLoadData()

        CmBreak1To.IsEmptyValue = True
        CmBreak1To.IsAddFirstTimeBlock = False
        CmBreak1To.IsAddLastTimeBlock = True
        CmBreak1To.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmBreak1To.MinutesFr = CmWorkTimeFr.ValueMinutes    ' break minutes can be between work minutes
        CmBreak1To.MinutesTo = CmWorkTimeTo.ValueMinutes
        CmBreak1To.ReLoadData()

        ' Load Break2 dropdowns
        CmBreak2Fr.IsAddFirstTimeBlock = True
        CmBreak2Fr.IsAddLastTimeBlock = False
        CmBreak2Fr.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmBreak2Fr.MinutesFr = CmWorkTimeFr.ValueMinutes
        CmBreak2Fr.MinutesTo = CmWorkTimeTo.ValueMinutes
        CmBreak2Fr.ReLoadData()

        CmBreak2To.IsAddFirstTimeBlock = False
        CmBreak2To.IsAddLastTimeBlock = True
        CmBreak2To.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmBreak2To.MinutesFr = CmWorkTimeFr.ValueMinutes    ' break minutes can be between work minutes
        CmBreak2To.MinutesTo = CmWorkTimeTo.ValueMinutes
        CmBreak2To.ReLoadData()

        ' Load Break3 dropdowns
        CmBreak3Fr.IsAddFirstTimeBlock = True
        CmBreak3Fr.IsAddLastTimeBlock = False
        CmBreak3Fr.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmBreak3Fr.MinutesFr = CmWorkTimeFr.ValueMinutes
        CmBreak3Fr.MinutesTo = CmWorkTimeTo.ValueMinutes
        CmBreak3Fr.ReLoadData()

        CmBreak3To.IsAddFirstTimeBlock = False
        CmBreak3To.IsAddLastTimeBlock = True
        CmBreak3To.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmBreak3To.MinutesFr = CmWorkTimeFr.ValueMinutes    ' break minutes can be between work minutes
        CmBreak3To.MinutesTo = CmWorkTimeTo.ValueMinutes
        CmBreak3To.ReLoadData()

        ' Load Work day harder info
        rwProvSetup = Main.SH.GetProvSetup(IdProv)

        ' Load adjusted Working Hours
        rwDayAdj = Main.SH.GetDayAdjustment(IdProv, DayDate)

        ' All three are reset before the stored flags are applied, so only a flag set on the
        ' record checks a radio. While IsLoaded is still False, these changes do not trigger the
        ' radio handlers, so each loader is called here explicitly.
        RbDayOff.Checked = False
        RbDefault.Checked = False
        RbDayAdj.Checked = False

        If rwDayAdj.IsDayOff Then
            RbDayOff.Checked = True

            ' Clear controls
            ControlsClear()

        End If

        If rwDayAdj.IsDefault Then
            RbDefault.Checked = True

            ' Load Default controls
            ControlsLoadDefault()

        End If

        If rwDayAdj.IsDayAdj Then
            RbDayAdj.Checked = True

            ' Load Day Adjust controls
            ControlsLoadDayAdj()
        End If

        Return True

    End Function

    ' Collear Controls
    '-----------------
    Private Sub ControlsClear()

        Dim saveIsLoaded As Boolean = IsLoaded
        IsLoaded = False

        ChWorkTime.Checked = False
        ChBreak1.Checked = False
        ChBreak2.Checked = False
        ChBreak3.Checked = False

        ' -1 is the same value this form uses for unused breaks.
        CmWorkTimeFr.SetValueMunites(-1)
        CmWorkTimeTo.SetValueMunites(-1)

        CmBreak1Fr.SetValueMunites(-1)
        CmBreak1To.SetValueMunites(-1)
        CmBreak2Fr.SetValueMunites(-1)
        CmBreak2To.SetValueMunites(-1)
        CmBreak3Fr.SetValueMunites(-1)
        CmBreak3To.SetValueMunites(-1)

        IsLoaded = saveIsLoaded

    End Sub

    ' Load Default Controls
    '----------------------
    Private Sub ControlsLoadDefault()

        Dim saveIsLoaded As Boolean = IsLoaded
        IsLoaded = False

        ChWorkTime.Checked = True
        ChBreak1.Checked = True
        ChBreak2.Checked = False
        ChBreak3.Checked = False

        CmWorkTimeFr.SetValueMunites(rwProvSetup.WorkTimeFr)
        CmWorkTimeTo.SetValueMunites(rwProvSetup.WorkTimeTo)

        If rwProvSetup.IsBreak1 Then
            CmBreak1Fr.SetValueMunites(rwProvSetup.Break1Fr)
            CmBreak1To.SetValueMunites(rwProvSetup.Break1To)
        Else
            CmBreak1Fr.SetValueMunites(Main.SH.BreakFr)
            CmBreak1To.SetValueMunites(Main.SH.BreakTo)
        End If

        If rwProvSetup.IsBreak2 Then
            CmBreak2Fr.SetValueMunites(rwProvSetup.Break2Fr)
            CmBreak2To.SetValueMunites(rwProvSetup.Break2To)
        Else
            CmBreak2Fr.SetValueMunites(-1)
            CmBreak2To.SetValueMunites(-1)
        End If

        If rwProvSetup.IsBreak3 Then
            CmBreak3Fr.SetValueMunites(rwProvSetup.Break3Fr)
            CmBreak3To.SetValueMunites(rwProvSetup.Break3To)
        Else
            CmBreak3Fr.SetValueMunites(-1)
            CmBreak3To.SetValueMunites(-1)
        End If

        IsLoaded = saveIsLoaded

    End Sub

    ' Load Day Adjust Controls
    '-------------------------
    Private Sub ControlsLoadDayAdj()

        Dim saveIsLoaded As Boolean = IsLoaded
        IsLoaded = False

        ChWorkTime.Checked = rwDayAdj.IsWorkTime
        ChBreak1.Checked = rwDayAdj.IsBreak1
        ChBreak2.Checked = rwDayAdj.IsBreak2
        ChBreak3.Checked = rwDayAdj.IsBreak3

        CmWorkTimeFr.SetValueMunites(rwDayAdj.WorkTimeFr)
        CmWorkTimeTo.SetValueMunites(rwDayAdj.WorkTimeTo)

        If ChBreak1.Checked Then
            CmBreak1Fr.SetValueMunites(rwDayAdj.Break1Fr)
            CmBreak1To.SetValueMunites(rwDayAdj.Break1To)
        Else
            CmBreak1Fr.SetValueMunites(-1)
            CmBreak1To.SetValueMunites(-1)
        End If

        If ChBreak2.Checked Then
            CmBreak2Fr.SetValueMunites(rwDayAdj.Break2Fr)
            CmBreak2To.SetValueMunites(rwDayAdj.Break2To)
        Else
            CmBreak2Fr.SetValueMunites(-1)
            CmBreak2To.SetValueMunites(-1)
        End If

        If ChBreak3.Checked Then
            CmBreak3Fr.SetValueMunites(rwDayAdj.Break3Fr)
            CmBreak3To.SetValueMunites(rwDayAdj.Break3To)
        Else
            CmBreak3Fr.SetValueMunites(-1)
            CmBreak3To.SetValueMunites(-1)
        End If

        IsLoaded = saveIsLoaded

    End Sub


    ' Calculate and show Total Hours
    '-------------------------
    Private Sub CalcHours()
        ' Does nothing until loading is finished. Main.SH.ProvTemp is shared scratch space, so it
        ' is fully overwritten from the controls each time before Main.SH computes the minutes.
        ' For example, 450 working minutes show as 7.50 hours, formatted with the current culture.
        If IsLoaded Then
            ' Copy controls to SHProvTemp
            CopyControlsToSHProvTemp()

            ' Calculate prov Minutes
            Main.SH.CalcProvTempWorkingMinutes()

            ' Show total hours
            LbHours.Text = "Hours per day: " & (Main.SH.ProvTemp.WorkMinutesPerDay / 60).ToString("N2")

        End If

    End Sub

    ' Copy Break controls to SHProvTemp record, to be used by SH_CalcProvTempWorkingMinutes
    '--------------------------------------------------------------------------------------
    Private Sub CopyControlsToSHProvTemp()

        ' The flags are copied along with the times, so the calculation can tell which spans are
        ' turned on. The minute values themselves are copied even when their checkbox is off.
        Main.SH.ProvTemp.IsWorkTime = ChWorkTime.Checked

        Main.SH.ProvTemp.IsBreak1 = ChBreak1.Checked
        Main.SH.ProvTemp.IsBreak2 = ChBreak2.Checked
        Main.SH.ProvTemp.IsBreak3 = ChBreak3.Checked

        Main.SH.ProvTemp.WorkTimeFr = CmWorkTimeFr.ValueMinutes
        Main.SH.ProvTemp.WorkTimeTo = CmWorkTimeTo.ValueMinutes

        Main.SH.ProvTemp.Break1Fr = CmBreak1Fr.ValueMinutes
        Main.SH.ProvTemp.Break1To = CmBreak1To.ValueMinutes

        Main.SH.ProvTemp.Break2Fr = CmBreak2Fr.ValueMinutes
        Main.SH.ProvTemp.Break2To = CmBreak2To.ValueMinutes

        Main.SH.ProvTemp.Break3Fr = CmBreak3Fr.ValueMinutes
        Main.SH.ProvTemp.Break3To = CmBreak3To.ValueMinutes

    End Sub

    ' When Form is alerady closed
    '----------------------------
    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed

        ' Runs once the window is gone, which is after a save has closed the form. It refreshes
        ' the providers view only if a save happened.
        If IsDataChanged Then
            Main.RF.RefreshData(Main.RF.C_Providers, 0)
        End If

    End Sub

End Class
