' A dialog that edits one provider's schedule mode: scheduling disabled, the global default, or a
' custom work window with up to three breaks. The constructor looks up the provider row, and
' FormNew fills the time combos, loads the saved setup into rw and checks the matching radio
' button while IsLoaded is still False, so the change handlers do nothing during loading. After
' that, every radio, checkbox or combo change runs SetControls and CalcHours, which copy the
' controls into Main.SH.ProvTemp and show the computed hours. Save writes the choice back into rw,
' stores it, and sets IsDataChanged so the providers list is refreshed when the window's handle is
' destroyed.
Imports RalmeVio.sdScheduling.spScheduling
Imports RalmeVio.sdScheduling.spScheduling.drTooth

Public Class FrProvSetup
    ''' <summary>
    ''' Provider id passed to GetProvSetup and SaveProvSetup. When it is 0 or less, no provider row
    ''' is looked up, so rwProvider stays Nothing and BtEdit stays hidden.
    ''' </summary>
    Public IdProv As Integer
    Public ProvName As String
    ''' <summary>
    ''' Setup record loaded by LoadData. ControlsLoadSetup reads it, ChWorkTime_CheckedChanged may
    ''' overwrite its work window, and BtSave_Click fills it and saves it.
    ''' </summary>
    Public rw As rwProvSetup
    ''' <summary>
    ''' Provider DataRow. Its ROOM flag decides whether BtEdit is shown, and BtEdit_Click reads its
    ''' CODE column.
    ''' </summary>
    Public rwProvider As DataRow
    ''' <summary>
    ''' Set only by a successful save. Form_HandleDestroyed checks it to decide whether the
    ''' providers list must be refreshed.
    ''' </summary>
    Private IsDataChanged As Boolean = False

    ''' <summary>
    ''' IdProv stays 0 on this path, so rwProvider is Nothing and GetProvSetup is called with 0.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        FormNew()
    End Sub
    Public Sub New(ByVal nIdProv As Integer, ByVal sProvName As String)
        MyBase.New()
        IdProv = nIdProv
        ProvName = sProvName
        ' The row must be assigned before FormNew runs, because SetControls reads rwProvider
        ' during construction.
        If IdProv > 0 Then
            rwProvider = Main.DM.Phys.GetRowById(IdProv)
        End If
        InitializeComponent()
        FormNew()
    End Sub

#Region " Private methods "
    ''' <summary>
    ''' The order matters: LoadData sets the radio buttons while IsLoaded is False, so their
    ''' handlers do not reload or clear the values just read. The CalcHours call inside SetControls
    ''' is skipped for the same reason, which is why CalcHours is called again once IsLoaded is
    ''' True.
    ''' </summary>
    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        Me.Text = "Setup provider "
        ' Moves the form 200 pixels left of its designed position.
        Me.Left = Me.Left - 200

        LoadData()
        SetControls()
        IsLoaded = True
        CalcHours()

        Main.WaitDelete()
    End Sub
    ''' <summary>
    ''' Restores the wait cursor that FormNew set during loading, and puts focus on the work-time
    ''' checkbox.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        Me.ChWorkTime.Focus()
    End Sub

    ''' <summary>
    ''' Derives which controls are enabled from the radio buttons. Disable and Default lock every
    ''' checkbox and combo. Setup enables the checkboxes and unlocks a From/To pair only while its
    ''' checkbox is checked. If no radio is checked, no branch runs and the controls keep their
    ''' current state.
    ''' </summary>
    Private Sub SetControls()
        If rwProvider IsNot Nothing AndAlso CBool(rwProvider("ROOM")) = True Then
            Me.BtEdit.Visible = True
        Else
            Me.BtEdit.Visible = False
        End If
        If Me.RbDisable.Checked = True Then
            Me.ChWorkTime.Enabled = False
            Me.CmWorkTimeFr.ReadOnlyAndDisabled = True
            Me.CmWorkTimeTo.ReadOnlyAndDisabled = True
            Me.ChBreak1.Enabled = False
            Me.ChBreak2.Enabled = False
            Me.ChBreak3.Enabled = False
            Me.CmBreak1Fr.ReadOnlyAndDisabled = True
            Me.CmBreak2Fr.ReadOnlyAndDisabled = True
            Me.CmBreak3Fr.ReadOnlyAndDisabled = True
            Me.CmBreak1To.ReadOnlyAndDisabled = True
            Me.CmBreak2To.ReadOnlyAndDisabled = True
            Me.CmBreak3To.ReadOnlyAndDisabled = True
        End If
        If Me.RbDefault.Checked = True Then
            Me.ChWorkTime.Enabled = False
            Me.CmWorkTimeFr.ReadOnlyAndDisabled = True
            Me.CmWorkTimeTo.ReadOnlyAndDisabled = True
            Me.ChBreak1.Enabled = False
            Me.ChBreak2.Enabled = False
            Me.ChBreak3.Enabled = False
            Me.CmBreak1Fr.ReadOnlyAndDisabled = True
            Me.CmBreak2Fr.ReadOnlyAndDisabled = True
            Me.CmBreak3Fr.ReadOnlyAndDisabled = True
            Me.CmBreak1To.ReadOnlyAndDisabled = True
            Me.CmBreak2To.ReadOnlyAndDisabled = True
            Me.CmBreak3To.ReadOnlyAndDisabled = True
        End If
        If Me.RbSetup.Checked = True Then
            Me.CmWorkTimeFr.ReadOnlyAndDisabled = False
            Me.CmWorkTimeTo.ReadOnlyAndDisabled = False
            Me.ChWorkTime.Enabled = True
            If Me.ChWorkTime.Checked Then
                Me.CmWorkTimeFr.ReadOnlyAndDisabled = False
                Me.CmWorkTimeTo.ReadOnlyAndDisabled = False
            Else
                Me.CmWorkTimeFr.ReadOnlyAndDisabled = True
                Me.CmWorkTimeTo.ReadOnlyAndDisabled = True
            End If
            Me.ChBreak1.Enabled = True
            Me.ChBreak2.Enabled = True
            Me.ChBreak3.Enabled = True
            If Me.ChBreak1.Checked Then
                Me.CmBreak1Fr.ReadOnlyAndDisabled = False
                Me.CmBreak1To.ReadOnlyAndDisabled = False
            Else
                Me.CmBreak1Fr.ReadOnlyAndDisabled = True
                Me.CmBreak1To.ReadOnlyAndDisabled = True
            End If
            If Me.ChBreak2.Checked Then
                Me.CmBreak2Fr.ReadOnlyAndDisabled = False
                Me.CmBreak2To.ReadOnlyAndDisabled = False
            Else
                Me.CmBreak2Fr.ReadOnlyAndDisabled = True
                Me.CmBreak2To.ReadOnlyAndDisabled = True
            End If
            If Me.ChBreak3.Checked Then
                Me.CmBreak3Fr.ReadOnlyAndDisabled = False
                Me.CmBreak3To.ReadOnlyAndDisabled = False
            Else
                Me.CmBreak3Fr.ReadOnlyAndDisabled = True
                Me.CmBreak3To.ReadOnlyAndDisabled = True
            End If
        End If
        ' Has no effect until IsLoaded is True, so it does nothing during construction.
        Me.CalcHours()

        ' The Save button follows the ENSETUP access right again on every call, so no state change
        ' can enable it without that right.
        Me.BtSave.Enabled = Main.SC.GetRight("ENSETUP").CanAccess

    End Sub
    ''' <summary>
    ''' Exactly one of the three mode flags ends up True, taken from the radio buttons. If none is
    ''' checked, all three are saved as False. Disable and Default only clear the four include flags
    ''' and leave rw's times as loaded. Setup copies every combo, even for an unchecked break. For
    ''' example, Break2Fr receives CmBreak2Fr's value while IsBreak2 is False.
    ''' </summary>
    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        rw.IsDisSched = False
        rw.IsDefault = False
        rw.IsSetup = False
        If Me.RbDisable.Checked = True Then rw.IsDisSched = True
        If Me.RbDefault.Checked = True Then rw.IsDefault = True
        If Me.RbSetup.Checked = True Then rw.IsSetup = True
        If rw.IsDisSched Then
            rw.IsBreak1 = False
            rw.IsBreak2 = False
            rw.IsBreak3 = False
            rw.IsWorkTime = False
        End If
        If rw.IsDefault Then
            rw.IsBreak1 = False
            rw.IsBreak2 = False
            rw.IsBreak3 = False
            rw.IsWorkTime = False
        End If
        If rw.IsSetup Then
            rw.IsBreak1 = Me.ChBreak1.Checked
            rw.IsBreak2 = Me.ChBreak2.Checked
            rw.IsBreak3 = Me.ChBreak3.Checked
            rw.IsWorkTime = Me.ChWorkTime.Checked
            rw.WorkTimeFr = Me.CmWorkTimeFr.ValueMinutes
            rw.WorkTimeTo = Me.CmWorkTimeTo.ValueMinutes
            rw.Break1Fr = Me.CmBreak1Fr.ValueMinutes
            rw.Break1To = Me.CmBreak1To.ValueMinutes
            rw.Break2Fr = Me.CmBreak2Fr.ValueMinutes
            rw.Break2To = Me.CmBreak2To.ValueMinutes
            rw.Break3Fr = Me.CmBreak3Fr.ValueMinutes
            rw.Break3To = Me.CmBreak3To.ValueMinutes
        End If
        ' Runs on the filled rw before SaveProvSetup, so the stored record carries the
        ' recalculated working minutes.
        Main.SH.CalcProvWorkingMinutesPerDay(rw)
        Main.SH.SaveProvSetup(IdProv, rw)
        Me.IsDataChanged = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' CheckedChanged fires both on the radio losing its check and on the one gaining it. Only the
    ''' newly checked radio resets the values, but both calls re-run SetControls.
    ''' </summary>
    Private Sub RbDisable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbDisable.CheckedChanged
        If IsLoaded = True Then
            If Me.RbDisable.Checked = True Then ControlsClear()
            Me.SetControls()
        End If
    End Sub
    Private Sub RbDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbDefault.CheckedChanged
        If IsLoaded = True Then
            ' Overwrites whatever the user had entered with Main.SH's work window and first break,
            ' and clears breaks 2 and 3.
            If Me.RbDefault.Checked = True Then ControlsLoadDefault()
            Me.SetControls()
        End If
    End Sub
    Private Sub RbSetup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RbSetup.CheckedChanged
        If IsLoaded = True Then
            ' Reloads the controls from rw, so combo edits made under another mode are replaced by
            ' the record's values. The one exception is a work window written into rw by
            ' ChWorkTime_CheckedChanged.
            If Me.RbSetup.Checked = True Then ControlsLoadSetup()
            Me.SetControls()
        End If
    End Sub
    ''' <summary>
    ''' These break handlers have no IsLoaded guard. SetControls only toggles enabling here, and the
    ''' CalcHours call inside it is guarded.
    ''' </summary>
    Private Sub ChBreak1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChBreak1.CheckedChanged
        Me.SetControls()
    End Sub
    Private Sub ChBreak2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChBreak2.CheckedChanged
        Me.SetControls()
    End Sub
    Private Sub ChBreak3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChBreak3.CheckedChanged
        Me.SetControls()
    End Sub
    ''' <summary>
    ''' When the box is checked with CmWorkTimeFr still at index 0, Main.SH's work window is written
    ''' into rw, not into the combos. The combos show it only after ControlsLoadSetup next reads rw.
    ''' </summary>
    Private Sub ChWorkTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChWorkTime.CheckedChanged
        If IsLoaded = True Then
            If Me.ChWorkTime.Checked = True AndAlso Me.CmWorkTimeFr.SelectedIndex = 0 Then
                rw.WorkTimeFr = Main.SH.WorkTimeFr
                rw.WorkTimeTo = Main.SH.WorkTimeTo
            End If
            Me.SetControls()
        End If
    End Sub
    ''' <summary>
    ''' Keeps To at or after From by index. For example, moving From to index 10 while To is at 8
    ''' sets To to 10. That raises CmWorkTimeTo's handler, so CalcHours runs twice.
    ''' </summary>
    Private Sub CmWorkTimeFr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmWorkTimeFr.SelectedIndexChanged
        If IsLoaded = True Then
            If Me.CmWorkTimeFr.SelectedIndex > Me.CmWorkTimeTo.SelectedIndex Then
                Me.CmWorkTimeTo.SelectedIndex = Me.CmWorkTimeFr.SelectedIndex
            End If
            CalcHours()
        End If
    End Sub
    ''' <summary>
    ''' Changing To never moves From, so To can still be picked below From from this side.
    ''' </summary>
    Private Sub CmWorkTimeTo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmWorkTimeTo.SelectedIndexChanged
        If IsLoaded = True Then
            CalcHours()
        End If
    End Sub
    Private Sub CmBreak1Fr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmBreak1Fr.SelectedIndexChanged
        If IsLoaded = True Then
            If Me.CmBreak1Fr.SelectedIndex > Me.CmBreak1To.SelectedIndex Then
                Me.CmBreak1To.SelectedIndex = Me.CmBreak1Fr.SelectedIndex
            End If
            Me.CalcHours()
        End If
    End Sub
    Private Sub CmBreak2Fr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmBreak2Fr.SelectedIndexChanged
        If IsLoaded = True Then
            If Me.CmBreak2Fr.SelectedIndex > Me.CmBreak2To.SelectedIndex Then
                Me.CmBreak2To.SelectedIndex = Me.CmBreak2Fr.SelectedIndex
            End If
            CalcHours()
        End If
    End Sub
    Private Sub CmBreak3Fr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmBreak3Fr.SelectedIndexChanged
        If IsLoaded = True Then
            If Me.CmBreak3Fr.SelectedIndex > Me.CmBreak3To.SelectedIndex Then
                Me.CmBreak3To.SelectedIndex = Me.CmBreak3Fr.SelectedIndex
            End If
            CalcHours()
        End If
    End Sub
    Private Sub CmBreak1To_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmBreak1To.SelectedIndexChanged
        If IsLoaded = True Then
            CalcHours()
        End If
    End Sub
    Private Sub CmBreak2To_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmBreak2To.SelectedIndexChanged
        If IsLoaded = True Then
            CalcHours()
        End If
    End Sub
    Private Sub CmBreak3To_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmBreak3To.SelectedIndexChanged
        If IsLoaded = True Then
            CalcHours()
        End If
    End Sub
    ''' <summary>
    ''' Always returns True. From combos get a leading time block and To combos a trailing one, all
    ''' using Main.SH.TimeBlockMinutes. The break combos take their MinutesFr/MinutesTo bounds from
    ''' the work-time combos right after those are reloaded with Main.SH's window, before rw is
    ''' read. The bounds are not recomputed anywhere when the work window changes later.
    ''' </summary>
    Private Function LoadData() As Boolean
        CmWorkTimeFr.IsAddFirstTimeBlock = True
        CmWorkTimeFr.IsAddLastTimeBlock = False
        CmWorkTimeFr.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmWorkTimeFr.ReLoadData(Main.SH.WorkTimeFr)
        CmWorkTimeTo.IsAddFirstTimeBlock = False
        CmWorkTimeTo.IsAddLastTimeBlock = True
        CmWorkTimeTo.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmWorkTimeTo.ReLoadData(Main.SH.WorkTimeTo)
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
        CmBreak1To.MinutesFr = CmWorkTimeFr.ValueMinutes
        CmBreak1To.MinutesTo = CmWorkTimeTo.ValueMinutes
        CmBreak1To.ReLoadData()
        CmBreak2Fr.IsAddFirstTimeBlock = True
        CmBreak2Fr.IsAddLastTimeBlock = False
        CmBreak2Fr.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmBreak2Fr.MinutesFr = CmWorkTimeFr.ValueMinutes
        CmBreak2Fr.MinutesTo = CmWorkTimeTo.ValueMinutes
        CmBreak2Fr.ReLoadData()
        CmBreak2To.IsAddFirstTimeBlock = False
        CmBreak2To.IsAddLastTimeBlock = True
        CmBreak2To.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmBreak2To.MinutesFr = CmWorkTimeFr.ValueMinutes
        CmBreak2To.MinutesTo = CmWorkTimeTo.ValueMinutes
        CmBreak2To.ReLoadData()
        CmBreak3Fr.IsAddFirstTimeBlock = True
        CmBreak3Fr.IsAddLastTimeBlock = False
        CmBreak3Fr.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmBreak3Fr.MinutesFr = CmWorkTimeFr.ValueMinutes
        CmBreak3Fr.MinutesTo = CmWorkTimeTo.ValueMinutes
        CmBreak3Fr.ReLoadData()
        CmBreak3To.IsAddFirstTimeBlock = False
        CmBreak3To.IsAddLastTimeBlock = True
        CmBreak3To.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmBreak3To.MinutesFr = CmWorkTimeFr.ValueMinutes
        CmBreak3To.MinutesTo = CmWorkTimeTo.ValueMinutes
        CmBreak3To.ReLoadData()

        ' The record is read only after every combo has its list, so the SetValueMunites calls
        ' below have items to select.
        rw = Main.SH.GetProvSetup(IdProv)

        ' All three radios are cleared first. If the record has none of the three flags set, no
        ' radio ends up checked.
        Me.RbDisable.Checked = False
        Me.RbDefault.Checked = False
        Me.RbSetup.Checked = False

        If rw.IsDisSched = True Then
            Me.RbDisable.Checked = True
            ControlsClear()
        End If
        If rw.IsDefault = True Then
            Me.RbDefault.Checked = True
            ControlsLoadDefault()
        End If
        If rw.IsSetup = True Then
            Me.RbSetup.Checked = True
            ControlsLoadSetup()
        End If

        Return True
    End Function
    ''' <summary>
    ''' Unchecks all four options and passes -1 to every combo, the value used throughout this form
    ''' for a combo that holds no time.
    ''' </summary>
    Private Sub ControlsClear()
        Me.ChWorkTime.Checked = False
        Me.ChBreak1.Checked = False
        Me.ChBreak2.Checked = False
        Me.ChBreak3.Checked = False
        Me.CmWorkTimeFr.SetValueMunites(-1)
        Me.CmWorkTimeTo.SetValueMunites(-1)
        Me.CmBreak1Fr.SetValueMunites(-1)
        Me.CmBreak1To.SetValueMunites(-1)
        Me.CmBreak2Fr.SetValueMunites(-1)
        Me.CmBreak2To.SetValueMunites(-1)
        Me.CmBreak3Fr.SetValueMunites(-1)
        Me.CmBreak3To.SetValueMunites(-1)
    End Sub
    ''' <summary>
    ''' Turns on the work window and the first break using Main.SH's values, and turns breaks 2 and
    ''' 3 off.
    ''' </summary>
    Private Sub ControlsLoadDefault()
        Me.ChWorkTime.Checked = True
        Me.ChBreak1.Checked = True
        Me.ChBreak2.Checked = False
        Me.ChBreak3.Checked = False
        Me.CmWorkTimeFr.SetValueMunites(Main.SH.WorkTimeFr)
        Me.CmWorkTimeTo.SetValueMunites(Main.SH.WorkTimeTo)
        Me.CmBreak1Fr.SetValueMunites(Main.SH.BreakFr)
        Me.CmBreak1To.SetValueMunites(Main.SH.BreakTo)
        Me.CmBreak2Fr.SetValueMunites(-1)
        Me.CmBreak2To.SetValueMunites(-1)
        Me.CmBreak3Fr.SetValueMunites(-1)
        Me.CmBreak3To.SetValueMunites(-1)
    End Sub
    ''' <summary>
    ''' For a new record, the work window and the first break are forced on whatever rw's flags say,
    ''' while breaks 2 and 3 still follow rw. A break whose checkbox ends up unchecked gets -1 in
    ''' both combos, so its locked combos show no time.
    ''' </summary>
    Private Sub ControlsLoadSetup()
        If rw.IsNew = True Then
            Me.ChWorkTime.Checked = True
            Me.ChBreak1.Checked = True
            Me.ChBreak2.Checked = rw.IsBreak2
            Me.ChBreak3.Checked = rw.IsBreak3
        Else
            Me.ChWorkTime.Checked = rw.IsWorkTime
            Me.ChBreak1.Checked = rw.IsBreak1
            Me.ChBreak2.Checked = rw.IsBreak2
            Me.ChBreak3.Checked = rw.IsBreak3
        End If
        Me.CmWorkTimeFr.SetValueMunites(rw.WorkTimeFr)
        Me.CmWorkTimeTo.SetValueMunites(rw.WorkTimeTo)
        If Me.ChBreak1.Checked Then
            Me.CmBreak1Fr.SetValueMunites(rw.Break1Fr)
            Me.CmBreak1To.SetValueMunites(rw.Break1To)
        Else
            Me.CmBreak1Fr.SetValueMunites(-1)
            Me.CmBreak1To.SetValueMunites(-1)
        End If

        If Me.ChBreak2.Checked Then
            Me.CmBreak2Fr.SetValueMunites(rw.Break2Fr)
            Me.CmBreak2To.SetValueMunites(rw.Break2To)
        Else
            Me.CmBreak2Fr.SetValueMunites(-1)
            Me.CmBreak2To.SetValueMunites(-1)
        End If

        If Me.ChBreak3.Checked Then
            Me.CmBreak3Fr.SetValueMunites(rw.Break3Fr)
            Me.CmBreak3To.SetValueMunites(rw.Break3To)
        Else
            Me.CmBreak3Fr.SetValueMunites(-1)
            Me.CmBreak3To.SetValueMunites(-1)
        End If

    End Sub
    ''' <summary>
    ''' Shows hours as minutes divided by 60 in two-decimal N2 format, for example 450 minutes per
    ''' day gives "7.50" and 2250 per week gives "37.50". The separators follow the current culture.
    ''' </summary>
    Private Sub CalcHours()
        Dim sText As String
        If IsLoaded Then
            Me.CopyControlsToSHProvTemp()
            Main.SH.CalcProvTempWorkingMinutes()
            sText = "Hours per day: " & (Main.SH.ProvTemp.WorkMinutesPerDay / 60).ToString("N2") & " ,  per week: " & (Main.SH.ProvTemp.WorkMinutesPerWeek / 60).ToString("N2")
            Me.LbHours.Text = sText
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Copies the raw control state, including the times of unchecked breaks, with each include
    ''' flag copied next to its times. Main.SH.ProvTemp is written to, not rw, so the preview never
    ''' changes the record being edited.
    ''' </summary>
    Private Sub CopyControlsToSHProvTemp()
        Main.SH.ProvTemp.IsWorkTime = Me.ChWorkTime.Checked
        Main.SH.ProvTemp.IsBreak1 = Me.ChBreak1.Checked
        Main.SH.ProvTemp.IsBreak2 = Me.ChBreak2.Checked
        Main.SH.ProvTemp.IsBreak3 = Me.ChBreak3.Checked
        Main.SH.ProvTemp.WorkTimeFr = Me.CmWorkTimeFr.ValueMinutes
        Main.SH.ProvTemp.WorkTimeTo = Me.CmWorkTimeTo.ValueMinutes
        Main.SH.ProvTemp.Break1Fr = Me.CmBreak1Fr.ValueMinutes
        Main.SH.ProvTemp.Break1To = Me.CmBreak1To.ValueMinutes
        Main.SH.ProvTemp.Break2Fr = Me.CmBreak2Fr.ValueMinutes
        Main.SH.ProvTemp.Break2To = Me.CmBreak2To.ValueMinutes
        Main.SH.ProvTemp.Break3Fr = Me.CmBreak3Fr.ValueMinutes
        Main.SH.ProvTemp.Break3To = Me.CmBreak3To.ValueMinutes
    End Sub
    ''' <summary>
    ''' Empty override: this form does no repositioning of its own.
    ''' </summary>
    Public Overrides Sub RePos()
    End Sub
    ''' <summary>
    ''' Runs after Save or Cancel has closed the form. Only a save sets IsDataChanged, so a
    ''' cancelled dialog triggers no refresh.
    ''' </summary>
    Private Sub Form_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        If Me.IsDataChanged Then
            Main.RF.RefreshData(Main.RF.C_Providers, 0)
        End If
    End Sub

    ''' <summary>
    ''' Reachable only when the provider row's ROOM flag is True. It opens the room editor modally,
    ''' using the provider id, name and trimmed CODE. The dialog's result is ignored and nothing on
    ''' this form is refreshed afterwards.
    ''' </summary>
    Private Sub BtEdit_Click(sender As Object, e As EventArgs) Handles BtEdit.Click
        Dim drRoom As New arRooms.drRoom
        drRoom.Id = Me.IdProv
        drRoom.Name = Me.ProvName
        drRoom.IsRoom = True
        drRoom.IsProvider = False
        drRoom.Code = rwProvider("CODE").ToString.Trim
        Dim f As New FrRoomEdit(drRoom)
        f.ShowDialog()
    End Sub
End Class
