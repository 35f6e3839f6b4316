' Edits the schedule settings kept in Main.SH and the rows of the SCHEDULESLOTTYPES table,
' creating and seeding that table on first use. Construction ensures the table exists, builds the
' slot-type section in code, loads Main.SH and the table into the controls, and only then sets
' IsLoaded; every change handler checks IsLoaded, so loading starts no cascades. After each
' relevant edit, CalcHours copies the controls into Main.SH to show hours per day and week.
' Because of that, Cancel reloads Main.SH, while Save validates, writes the slot types and then
' calls Main.SH.SaveData. Slot-type rows sit in two columns and push the color section and buttons
' down once.
Partial Public Class FrSchedulesOptions
    Inherits bsFormEdit

    ''' <summary>
    ''' Heading label of the slot-type section. It is created in BuildSlotTypeSection rather than by
    ''' the designer, so it stays Nothing until that method runs.
    ''' </summary>
    Private LbSlotTypes As BsLabel
    ''' <summary>
    ''' Frame around the slot-type rows. LayoutSlotTypeSection sets its height from the row count,
    ''' so BuildSlotTypeSection must run before the first LoadSlotTypeRows.
    ''' </summary>
    Private SpBoxSlotTypes As spBox
    ''' <summary>
    ''' Holds SlotTypeEditorRow items in display order. The list only grows, and on save each item's
    ''' index plus one becomes its SORTORDER.
    ''' </summary>
    Private SlotTypeRows As New ArrayList
    ''' <summary>
    ''' Guards BuildSlotTypeSection so the label and frame are added to the form at most once.
    ''' </summary>
    Private IsSlotTypeSectionBuilt As Boolean = False
    ''' <summary>
    ''' Guards RepositionColorLabelsSection so the color section and buttons move down by the
    ''' slot-type height only once, even if layout runs again.
    ''' </summary>
    Private IsSlotTypeLayoutShifted As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' All setup runs here, after the designer has created its controls.
        FormNew()
    End Sub

    ''' <summary>
    ''' The order of these steps matters; each one depends on what the one before it created.
    ''' </summary>
    Private Sub FormNew()
        ' The wait cursor stays on until Form_Shown resets it.
        Me.Cursor = Cursors.WaitCursor
        ' The table must exist before LoadData, which reads SCHEDULESLOTTYPES through
        ' LoadSlotTypeRows.
        EnsureScheduleSlotTypeTables()
        ' Runs before LoadData because LayoutSlotTypeSection, reached from LoadData, sets the
        ' height of SpBoxSlotTypes and would fail while it is Nothing.
        BuildSlotTypeSection()
        LoadData()
        SetControls()
        ' Set last. LoadData assigns Checked, SelectedIndex and Color values that raise change
        ' events, and every handler skips its work while IsLoaded is False.
        Me.IsLoaded = True
        Main.WaitDelete()
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Ends the wait cursor set in FormNew once the form is on screen.
        Me.Cursor = Cursors.Default
        Me.ChDisHolidays.Focus()
    End Sub

    Private Sub SetControls()
        ' Save is available only when the current user's ENSETUP right grants access. Cancel stays
        ' enabled in every case.
        Me.BtSave.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
    End Sub

    ''' <summary>
    ''' Validates days, colors, work time and break, then writes Main.SH and the slot types. Every
    ''' failed check shows a message and returns with the form still open.
    ''' </summary>
    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' The break color goes into Main.SH before any check, so it stays in memory even when a
        ' check below returns early.
        Main.SH.BreakColor = Me.cmBreakColors.Value

        ' At least one working day is required. With none checked, nothing beyond the break color
        ' is written.
        If Not ChIsMon.Checked AndAlso Not ChIsTue.Checked AndAlso
           Not ChIsWed.Checked AndAlso Not ChIsThu.Checked AndAlso Not ChIsFri.Checked AndAlso Not ChIsSat.Checked AndAlso Not ChIsSun.Checked Then
            Main.Msg("Please set working days")
            Return
        End If
        ' OrElse stops at the first checked color, so the message box appears only when no color
        ' is checked. If it is answered with OK, the condition is false and the click ends with no
        ' save and no further message. Any other answer goes on to the time checks.
        If ChColor1.Checked OrElse ChColor2.Checked OrElse ChColor3.Checked OrElse
           ChColor4.Checked OrElse ChColor5.Checked OrElse ChColor6.Checked OrElse
           ChColor7.Checked OrElse ChColor8.Checked OrElse ChColor9.Checked OrElse
           ChColor10.Checked OrElse ChColor11.Checked OrElse ChColor12.Checked OrElse
           ChColor13.Checked OrElse ChColor14.Checked OrElse
           (MsgBox("Please select colors ", Main.CStl(64), Main.C_ZENTEVEL) <> MsgBoxResult.Ok) Then

            ' A ValueMinutes of -1 is the empty break choice. The break is rejected when exactly
            ' one end is empty, and passes when both are. For example, a start of 720 with an end
            ' of -1 fails, while -1 and -1 goes on.
            If (CmBreakFr.ValueMinutes = -1 Or CmBreakTo.ValueMinutes = -1) And CmBreakFr.ValueMinutes <> CmBreakTo.ValueMinutes Then
                Main.Msg("Check break!")
                Return
            ElseIf CmWorkTimeFr.ValueMinutes = CmWorkTimeTo.ValueMinutes Then
                Main.Msg("Check work time")
                Return
            ElseIf CmWorkTimeFr.ValueMinutes > CmBreakFr.ValueMinutes And CmBreakFr.ValueMinutes <> -1 Then
                Main.Msg("Check break!")
                Return
            ElseIf CmWorkTimeFr.ValueMinutes > CmBreakTo.ValueMinutes And CmBreakFr.ValueMinutes <> -1 Then
                Main.Msg("Check break!")
                Return
            ElseIf CmWorkTimeTo.ValueMinutes < CmBreakFr.ValueMinutes And CmBreakFr.ValueMinutes <> -1 Then
                Main.Msg("Check break!")
                Return
            ElseIf CmWorkTimeTo.ValueMinutes < CmBreakTo.ValueMinutes And CmBreakFr.ValueMinutes <> -1 Then
                Main.Msg("Check break!")
                Return
            Else
                ' Controls are copied into Main.SH first and the slot types are written next.
                ' Main.SH is saved only if every slot-type row passes; then the holiday and
                ' schedule views are refreshed and the form closes.
                CopyControlsToSH()
                ' A blank slot-type name makes this return False, which keeps the form open with
                ' Main.SH unsaved.
                If SaveSlotTypeRows() Then
                    Main.SH.SaveData()
                    Main.RF.RefreshData(Main.RF.C_Holidays, 0)
                    Main.RF.RefreshData(Main.RF.C_Schedules, 0)
                    Me.Close()
                End If
            End If
        End If
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        ' CalcHours has already copied edits into Main.SH while the form was open, so reloading
        ' Main.SH discards them before the form closes.
        Main.SH.LoadData()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps the end of the work day at or after its start. It also makes both break combos begin
    ''' at the new start and reselects the break values last copied into Main.SH.
    ''' </summary>
    Private Sub CmWorkTimeFr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmWorkTimeFr.SelectedIndexChanged
        If Me.IsLoaded Then
            ' Example: moving the start to 600 while the end is 540 sets the end to 600.
            If CmWorkTimeFr.ValueMinutes > CmWorkTimeTo.ValueMinutes Then
                CmWorkTimeTo.SetValueMunites(CmWorkTimeFr.ValueMinutes)
            End If
            CmBreakFr.MinutesFr = CmWorkTimeFr.ValueMinutes
            CmBreakFr.ReLoadData(Main.SH.BreakFr)
            CmBreakTo.MinutesFr = CmWorkTimeFr.ValueMinutes
            CmBreakTo.ReLoadData(Main.SH.BreakTo)
            ' Hours are recomputed after the combos are reloaded, so that CopyControlsToSH reads
            ' their new values.
            CalcHours()
        End If
    End Sub

    ''' <summary>
    ''' Caps both break combos at the new end of the work day, reselects the stored break values,
    ''' then recomputes hours.
    ''' </summary>
    Private Sub CmWorkTimeTo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmWorkTimeTo.SelectedIndexChanged
        If Me.IsLoaded Then
            CmBreakFr.MinutesTo = CmWorkTimeTo.ValueMinutes
            CmBreakFr.ReLoadData(Main.SH.BreakFr)
            CmBreakTo.MinutesTo = CmWorkTimeTo.ValueMinutes
            CmBreakTo.ReLoadData(Main.SH.BreakTo)
            CalcHours()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the break end at or after its start. With the empty choice the start is -1, which is
    ''' never greater, so the end is left as it is.
    ''' </summary>
    Private Sub CmBreakFr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmBreakFr.SelectedIndexChanged
        If Me.IsLoaded Then
            If CmBreakFr.ValueMinutes > CmBreakTo.ValueMinutes Then
                CmBreakTo.SetValueMunites(CmBreakFr.ValueMinutes)
            End If
            CalcHours()
        End If
    End Sub

    ''' <summary>
    ''' Only recomputes hours. Ordering of the break ends is handled in CmBreakFr's handler and
    ''' again when copying to Main.SH.
    ''' </summary>
    Private Sub CmBreakTo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmBreakTo.SelectedIndexChanged
        If Me.IsLoaded Then
            CalcHours()
        End If
    End Sub

    ''' <summary>
    ''' Each working-day box only recomputes hours, so the weekly total follows the days that are
    ''' checked.
    ''' </summary>
    Private Sub ChIsFri_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsFri.CheckedChanged
        If Me.IsLoaded Then
            CalcHours()
        End If
    End Sub

    Private Sub ChIsMon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsMon.CheckedChanged
        If Me.IsLoaded Then
            CalcHours()
        End If
    End Sub

    Private Sub ChIsSat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsSat.CheckedChanged
        If Me.IsLoaded Then
            CalcHours()
        End If
    End Sub

    Private Sub ChIsSun_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsSun.CheckedChanged
        If Me.IsLoaded Then
            CalcHours()
        End If
    End Sub

    Private Sub ChIsThu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsThu.CheckedChanged
        If Me.IsLoaded Then
            CalcHours()
        End If
    End Sub

    Private Sub ChIsTue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsTue.CheckedChanged
        If Me.IsLoaded Then
            CalcHours()
        End If
    End Sub

    Private Sub ChIsWed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsWed.CheckedChanged
        If Me.IsLoaded Then
            CalcHours()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds all four time combos on the new step taken from the list index; for example, index
    ''' 5 gives 30-minute steps. ReLoadData is called here without a value to select.
    ''' </summary>
    Private Sub CmTimeBMinut_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmTimeBMinut.SelectedIndexChanged
        If Me.IsLoaded Then
            Dim iMinutesBlock As Integer
            iMinutesBlock = GetMinutesFromCmTimeBlockMinut()

            CmWorkTimeFr.IntervalMinutes = iMinutesBlock
            CmWorkTimeFr.ReLoadData()

            CmWorkTimeTo.IntervalMinutes = iMinutesBlock
            CmWorkTimeTo.ReLoadData()

            CmBreakFr.IntervalMinutes = iMinutesBlock
            CmBreakFr.ReLoadData()

            CmBreakTo.IntervalMinutes = iMinutesBlock
            CmBreakTo.ReLoadData()
        End If
    End Sub

    ''' <summary>
    ''' Each picker tints its label box so the label shows its color. This is skipped during
    ''' loading, where LoadData sets the background itself.
    ''' </summary>
    Private Sub BtColor1_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtColor1.ColorChanged
        If Me.IsLoaded Then
            TxColor1.BackColor = BtColor1.Color
        End If
    End Sub

    Private Sub BtColor2_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtColor2.ColorChanged
        If Me.IsLoaded Then
            TxColor2.BackColor = BtColor2.Color
        End If
    End Sub

    Private Sub BtColor3_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtColor3.ColorChanged
        If Me.IsLoaded Then
            TxColor3.BackColor = BtColor3.Color
        End If
    End Sub

    Private Sub BtColor4_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtColor4.ColorChanged
        If Me.IsLoaded Then
            TxColor4.BackColor = BtColor4.Color
        End If
    End Sub

    Private Sub BtColor5_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtColor5.ColorChanged
        If Me.IsLoaded Then
            TxColor5.BackColor = BtColor5.Color
        End If
    End Sub

    Private Sub BtColor6_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtColor6.ColorChanged
        If Me.IsLoaded Then
            TxColor6.BackColor = BtColor6.Color
        End If
    End Sub

    Private Sub BtColor7_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtColor7.ColorChanged
        If Me.IsLoaded Then
            TxColor7.BackColor = BtColor7.Color
        End If
    End Sub

    Private Sub BtColor8_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtColor8.ColorChanged
        If Me.IsLoaded Then
            TxColor8.BackColor = BtColor8.Color
        End If
    End Sub

    Private Sub BtColor9_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtColor9.ColorChanged
        If Me.IsLoaded Then
            TxColor9.BackColor = BtColor9.Color
        End If
    End Sub

    Private Sub BtColor10_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtColor10.ColorChanged
        If Me.IsLoaded Then
            TxColor10.BackColor = BtColor10.Color
        End If
    End Sub

    Private Sub BtColor11_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtColor11.ColorChanged
        If Me.IsLoaded Then
            TxColor11.BackColor = BtColor11.Color
        End If
    End Sub

    Private Sub BtColor12_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtColor12.ColorChanged
        If Me.IsLoaded Then
            TxColor12.BackColor = BtColor12.Color
        End If
    End Sub

    Private Sub BtColor13_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtColor13.ColorChanged
        If Me.IsLoaded Then
            TxColor13.BackColor = BtColor13.Color
        End If
    End Sub

    Private Sub BtColor14_ColorChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtColor14.ColorChanged
        If Me.IsLoaded Then
            TxColor14.BackColor = BtColor14.Color
        End If
    End Sub

    ''' <summary>
    ''' The box shows Main.CS_COLORLABEL as a placeholder when no label is set. Gaining focus clears
    ''' the placeholder for typing, and losing focus restores it when the box is left blank.
    ''' CopyControlsToSH turns the placeholder back into an empty label.
    ''' </summary>
    Private Sub TxColor1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor1.GotFocus
        If TxColor1.Text.Trim = Main.CS_COLORLABEL Then
            TxColor1.Text = ""
        End If
    End Sub

    Private Sub TxColor1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor1.LostFocus
        If TxColor1.Text.Trim = "" Then
            TxColor1.Text = Main.CS_COLORLABEL
        End If
    End Sub

    Private Sub TxColor2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor2.GotFocus
        If TxColor2.Text.Trim = Main.CS_COLORLABEL Then
            TxColor2.Text = ""
        End If
    End Sub

    Private Sub TxColor2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor2.LostFocus
        If TxColor2.Text.Trim = "" Then
            TxColor2.Text = Main.CS_COLORLABEL
        End If
    End Sub

    Private Sub TxColor3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor3.GotFocus
        If TxColor3.Text.Trim = Main.CS_COLORLABEL Then
            TxColor3.Text = ""
        End If
    End Sub

    Private Sub TxColor3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor3.LostFocus
        If TxColor3.Text.Trim = "" Then
            TxColor3.Text = Main.CS_COLORLABEL
        End If
    End Sub

    Private Sub TxColor4_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor4.GotFocus
        If TxColor4.Text.Trim = Main.CS_COLORLABEL Then
            TxColor4.Text = ""
        End If
    End Sub

    Private Sub TxColor4_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor4.LostFocus
        If TxColor4.Text.Trim = "" Then
            TxColor4.Text = Main.CS_COLORLABEL
        End If
    End Sub

    Private Sub TxColor5_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor5.GotFocus
        If TxColor5.Text.Trim = Main.CS_COLORLABEL Then
            TxColor5.Text = ""
        End If
    End Sub

    Private Sub TxColor5_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor5.LostFocus
        If TxColor5.Text.Trim = "" Then
            TxColor5.Text = Main.CS_COLORLABEL
        End If
    End Sub

    Private Sub TxColor6_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor6.GotFocus
        If TxColor6.Text.Trim = Main.CS_COLORLABEL Then
            TxColor6.Text = ""
        End If
    End Sub

    Private Sub TxColor6_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor6.LostFocus
        If TxColor6.Text.Trim = "" Then
            TxColor6.Text = Main.CS_COLORLABEL
        End If
    End Sub

    Private Sub TxColor7_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor7.GotFocus
        If TxColor7.Text.Trim = Main.CS_COLORLABEL Then
            TxColor7.Text = ""
        End If
    End Sub

    Private Sub TxColor7_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor7.LostFocus
        If TxColor7.Text.Trim = "" Then
            TxColor7.Text = Main.CS_COLORLABEL
        End If
    End Sub

    Private Sub TxColor8_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor8.GotFocus
        If TxColor8.Text.Trim = Main.CS_COLORLABEL Then
            TxColor8.Text = ""
        End If
    End Sub

    Private Sub TxColor8_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor8.LostFocus
        If TxColor8.Text.Trim = "" Then
            TxColor8.Text = Main.CS_COLORLABEL
        End If
    End Sub

    Private Sub TxColor9_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor9.GotFocus
        If TxColor9.Text.Trim = Main.CS_COLORLABEL Then
            TxColor9.Text = ""
        End If
    End Sub

    Private Sub TxColor9_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor9.LostFocus
        If TxColor9.Text.Trim = "" Then
            TxColor9.Text = Main.CS_COLORLABEL
        End If
    End Sub

    Private Sub TxColor10_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor10.GotFocus
        If TxColor10.Text.Trim = Main.CS_COLORLABEL Then
            TxColor10.Text = ""
        End If
    End Sub

    Private Sub TxColor10_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor10.LostFocus
        If TxColor10.Text.Trim = "" Then
            TxColor10.Text = Main.CS_COLORLABEL
        End If
    End Sub

    Private Sub TxColor11_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor11.GotFocus
        If TxColor11.Text.Trim = Main.CS_COLORLABEL Then
            TxColor11.Text = ""
        End If
    End Sub

    Private Sub TxColor11_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor11.LostFocus
        If TxColor11.Text.Trim = "" Then
            TxColor11.Text = Main.CS_COLORLABEL
        End If
    End Sub

    Private Sub TxColor12_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor12.GotFocus
        If TxColor12.Text.Trim = Main.CS_COLORLABEL Then
            TxColor12.Text = ""
        End If
    End Sub

    Private Sub TxColor12_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor12.LostFocus
        If TxColor12.Text.Trim = "" Then
            TxColor12.Text = Main.CS_COLORLABEL
        End If
    End Sub

    Private Sub TxColor13_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor13.GotFocus
        If TxColor13.Text.Trim = Main.CS_COLORLABEL Then
            TxColor13.Text = ""
        End If
    End Sub

    Private Sub TxColor13_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor13.LostFocus
        If TxColor13.Text.Trim = "" Then
            TxColor13.Text = Main.CS_COLORLABEL
        End If
    End Sub

    Private Sub TxColor14_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor14.GotFocus
        If TxColor14.Text.Trim = Main.CS_COLORLABEL Then
            TxColor14.Text = ""
        End If
    End Sub

    Private Sub TxColor14_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxColor14.LostFocus
        If TxColor14.Text.Trim = "" Then
            TxColor14.Text = Main.CS_COLORLABEL
        End If
    End Sub

    ''' <summary>
    ''' Fills every control from Main.SH and the slot-type table while IsLoaded is still False. It
    ''' ends with CalcHours so the hours label matches the loaded values.
    ''' </summary>
    Private Sub LoadData()
        ' The break-color list is rebuilt from the fourteen Main.SH colors, in order, and bound as
        ' its DataSource before the stored BreakColor is selected further down.
        cmBreakColors.Items.Clear()

        cmBreakColors.Colors = New arColors

        cmBreakColors.Colors.AddColor(Main.SH.Color1)
        cmBreakColors.Colors.AddColor(Main.SH.Color2)
        cmBreakColors.Colors.AddColor(Main.SH.Color3)
        cmBreakColors.Colors.AddColor(Main.SH.Color4)
        cmBreakColors.Colors.AddColor(Main.SH.Color5)
        cmBreakColors.Colors.AddColor(Main.SH.Color6)
        cmBreakColors.Colors.AddColor(Main.SH.Color7)
        cmBreakColors.Colors.AddColor(Main.SH.Color8)
        cmBreakColors.Colors.AddColor(Main.SH.Color9)
        cmBreakColors.Colors.AddColor(Main.SH.Color10)
        cmBreakColors.Colors.AddColor(Main.SH.Color11)
        cmBreakColors.Colors.AddColor(Main.SH.Color12)
        cmBreakColors.Colors.AddColor(Main.SH.Color13)
        cmBreakColors.Colors.AddColor(Main.SH.Color14)

        cmBreakColors.DataSource = cmBreakColors.Colors

        cmBreakColors.IsLoadedData = True

        ' DropDownList limits both lists to their fixed items, so a selection can only be one of
        ' the days or steps added below.
        CmFirstDayWeek.DropDownStyle = ComboBoxStyle.DropDownList
        CmTimeBMinut.DropDownStyle = ComboBoxStyle.DropDownList

        ' Setting Checked raises CheckedChanged, which does nothing yet because IsLoaded is False.
        ChIsSun.Checked = Main.SH.IsSun
        ChIsMon.Checked = Main.SH.IsMon
        ChIsTue.Checked = Main.SH.IsTue
        ChIsWed.Checked = Main.SH.IsWed
        ChIsThu.Checked = Main.SH.IsThu
        ChIsFri.Checked = Main.SH.IsFri
        ChIsSat.Checked = Main.SH.IsSat

        ChColor1.Checked = Main.SH.IsChColor1
        ChColor2.Checked = Main.SH.IsChColor2
        ChColor3.Checked = Main.SH.IsChColor3
        ChColor4.Checked = Main.SH.IsChColor4
        ChColor5.Checked = Main.SH.IsChColor5
        ChColor6.Checked = Main.SH.IsChColor6
        ChColor7.Checked = Main.SH.IsChColor7
        ChColor8.Checked = Main.SH.IsChColor8
        ChColor9.Checked = Main.SH.IsChColor9
        ChColor10.Checked = Main.SH.IsChColor10
        ChColor11.Checked = Main.SH.IsChColor11
        ChColor12.Checked = Main.SH.IsChColor12
        ChColor13.Checked = Main.SH.IsChColor13
        ChColor14.Checked = Main.SH.IsChColor14

        ' Item order must match the stored index, from 0 for Sunday to 6 for Saturday, because
        ' CopyControlsToSH saves SelectedIndex as FirstDayOfWeek.
        CmFirstDayWeek.Items.Clear()
        CmFirstDayWeek.Items.Add("Sunday")
        CmFirstDayWeek.Items.Add("Monday")
        CmFirstDayWeek.Items.Add("Tuesday")
        CmFirstDayWeek.Items.Add("Wednesday")
        CmFirstDayWeek.Items.Add("Thursday")
        CmFirstDayWeek.Items.Add("Friday")
        CmFirstDayWeek.Items.Add("Saturday")

        ' An out-of-range stored value, such as -1 or 7, falls back to Sunday.
        If Main.SH.FirstDayOfWeek > -1 And Main.SH.FirstDayOfWeek < CmFirstDayWeek.Items.Count Then
            CmFirstDayWeek.SelectedIndex = Main.SH.FirstDayOfWeek
        Else
            CmFirstDayWeek.SelectedIndex = 0
        End If

        ' These eight steps must stay in the same order as the cases in
        ' GetMinutesFromCmTimeBlockMinut.
        CmTimeBMinut.Items.Clear()

        CmTimeBMinut.Items.Add("1 Min")
        CmTimeBMinut.Items.Add("5 Min")
        CmTimeBMinut.Items.Add("10 Min")
        CmTimeBMinut.Items.Add("15 Min")
        CmTimeBMinut.Items.Add("20 Min")
        CmTimeBMinut.Items.Add("30 Min")
        CmTimeBMinut.Items.Add("45 Min")
        CmTimeBMinut.Items.Add("60 Min")
        ' A stored step that is not in the list, for example 25, selects 15 Min. 15 is also the
        ' step that will be saved back.
        Select Case Main.SH.TimeBlockMinutes
            Case 1
                CmTimeBMinut.SelectedIndex = 0
            Case 5
                CmTimeBMinut.SelectedIndex = 1
            Case 10
                CmTimeBMinut.SelectedIndex = 2
            Case 15
                CmTimeBMinut.SelectedIndex = 3
            Case 20
                CmTimeBMinut.SelectedIndex = 4
            Case 30
                CmTimeBMinut.SelectedIndex = 5
            Case 45
                CmTimeBMinut.SelectedIndex = 6
            Case 60
                CmTimeBMinut.SelectedIndex = 7
            Case Else
                CmTimeBMinut.SelectedIndex = 3
        End Select

        ' The work combos are loaded before the break combos because the break combos take their
        ' bounds from the work combos' ValueMinutes.
        CmWorkTimeFr.IsAddFirstTimeBlock = True
        CmWorkTimeFr.IsAddLastTimeBlock = False
        CmWorkTimeFr.IntervalMinutes = Main.SH.TimeBlockMinutes
        ' Fills the list on the stored step and selects the stored start. CmWorkTimeTo below gets
        ' the last-block flag instead of the first.
        CmWorkTimeFr.ReLoadData(Main.SH.WorkTimeFr)

        CmWorkTimeTo.IsAddFirstTimeBlock = False
        CmWorkTimeTo.IsAddLastTimeBlock = True
        CmWorkTimeTo.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmWorkTimeTo.ReLoadData(Main.SH.WorkTimeTo)

        ' The break combos are set with IsEmptyValue. Elsewhere this form reads a ValueMinutes of
        ' -1 as no break.
        CmBreakFr.IsEmptyValue = True
        CmBreakFr.IsAddFirstTimeBlock = True
        CmBreakFr.IsAddLastTimeBlock = False
        CmBreakFr.IntervalMinutes = Main.SH.TimeBlockMinutes
        ' Break choices are bounded by the loaded work times, the same bounds the work-time
        ' handlers set later.
        CmBreakFr.MinutesFr = CmWorkTimeFr.ValueMinutes
        CmBreakFr.MinutesTo = CmWorkTimeTo.ValueMinutes
        CmBreakFr.ReLoadData(Main.SH.BreakFr)

        CmBreakTo.IsEmptyValue = True
        CmBreakTo.IsAddFirstTimeBlock = False
        CmBreakTo.IsAddLastTimeBlock = True
        CmBreakTo.IntervalMinutes = Main.SH.TimeBlockMinutes
        CmBreakTo.MinutesFr = CmWorkTimeFr.ValueMinutes
        CmBreakTo.MinutesTo = CmWorkTimeTo.ValueMinutes
        CmBreakTo.ReLoadData(Main.SH.BreakTo)
        ' Selected only after the list has been bound in the lines above.
        cmBreakColors.Value = Main.SH.BreakColor

        ' Read back into Main.SH by CopyControlsToSH along with everything else.
        ChDisHolidays.Checked = Main.SH.DisHolidays

        ' An empty stored label shows the placeholder text instead, matching the focus handlers.
        If Main.SH.Color1.Label = "" Then
            TxColor1.Text = Main.CS_COLORLABEL
        Else
            TxColor1.Text = Main.SH.Color1.Label
        End If

        If Main.SH.Color2.Label = "" Then
            TxColor2.Text = Main.CS_COLORLABEL
        Else
            TxColor2.Text = Main.SH.Color2.Label
        End If

        If Main.SH.Color3.Label = "" Then
            TxColor3.Text = Main.CS_COLORLABEL
        Else
            TxColor3.Text = Main.SH.Color3.Label
        End If

        If Main.SH.Color4.Label = "" Then
            TxColor4.Text = Main.CS_COLORLABEL
        Else
            TxColor4.Text = Main.SH.Color4.Label
        End If

        If Main.SH.Color5.Label = "" Then
            TxColor5.Text = Main.CS_COLORLABEL
        Else
            TxColor5.Text = Main.SH.Color5.Label
        End If

        If Main.SH.Color6.Label = "" Then
            TxColor6.Text = Main.CS_COLORLABEL
        Else
            TxColor6.Text = Main.SH.Color6.Label
        End If

        If Main.SH.Color7.Label = "" Then
            TxColor7.Text = Main.CS_COLORLABEL
        Else
            TxColor7.Text = Main.SH.Color7.Label
        End If

        If Main.SH.Color8.Label = "" Then
            TxColor8.Text = Main.CS_COLORLABEL
        Else
            TxColor8.Text = Main.SH.Color8.Label
        End If

        If Main.SH.Color9.Label = "" Then
            TxColor9.Text = Main.CS_COLORLABEL
        Else
            TxColor9.Text = Main.SH.Color9.Label
        End If

        If Main.SH.Color10.Label = "" Then
            TxColor10.Text = Main.CS_COLORLABEL
        Else
            TxColor10.Text = Main.SH.Color10.Label
        End If

        If Main.SH.Color11.Label = "" Then
            TxColor11.Text = Main.CS_COLORLABEL
        Else
            TxColor11.Text = Main.SH.Color11.Label
        End If

        If Main.SH.Color12.Label = "" Then
            TxColor12.Text = Main.CS_COLORLABEL
        Else
            TxColor12.Text = Main.SH.Color12.Label
        End If

        If Main.SH.Color13.Label = "" Then
            TxColor13.Text = Main.CS_COLORLABEL
        Else
            TxColor13.Text = Main.SH.Color13.Label
        End If

        If Main.SH.Color14.Label = "" Then
            TxColor14.Text = Main.CS_COLORLABEL
        Else
            TxColor14.Text = Main.SH.Color14.Label
        End If

        ' Each color is rebuilt from its name. CopyControlsToSH stores Color.Name as ColorName, so
        ' the two form a pair.
        BtColor1.Color = System.Drawing.Color.FromName(Main.SH.Color1.ColorName)
        BtColor2.Color = System.Drawing.Color.FromName(Main.SH.Color2.ColorName)
        BtColor3.Color = System.Drawing.Color.FromName(Main.SH.Color3.ColorName)
        BtColor4.Color = System.Drawing.Color.FromName(Main.SH.Color4.ColorName)
        BtColor5.Color = System.Drawing.Color.FromName(Main.SH.Color5.ColorName)
        BtColor6.Color = System.Drawing.Color.FromName(Main.SH.Color6.ColorName)
        BtColor7.Color = System.Drawing.Color.FromName(Main.SH.Color7.ColorName)
        BtColor8.Color = System.Drawing.Color.FromName(Main.SH.Color8.ColorName)
        BtColor9.Color = System.Drawing.Color.FromName(Main.SH.Color9.ColorName)
        BtColor10.Color = System.Drawing.Color.FromName(Main.SH.Color10.ColorName)
        BtColor11.Color = System.Drawing.Color.FromName(Main.SH.Color11.ColorName)
        BtColor12.Color = System.Drawing.Color.FromName(Main.SH.Color12.ColorName)
        BtColor13.Color = System.Drawing.Color.FromName(Main.SH.Color13.ColorName)
        BtColor14.Color = System.Drawing.Color.FromName(Main.SH.Color14.ColorName)

        ' Assigning a TextBox BackColor can throw, for example for a transparent color the control
        ' does not support. A failure leaves the box's previous background and loading goes on.
        Try
            TxColor1.BackColor = BtColor1.Color
        Catch ex As Exception

        End Try

        Try
            TxColor2.BackColor = BtColor2.Color
        Catch ex As Exception

        End Try

        Try
            TxColor3.BackColor = BtColor3.Color
        Catch ex As Exception

        End Try


        Try
            TxColor4.BackColor = BtColor4.Color
        Catch ex As Exception

        End Try

        Try
            TxColor5.BackColor = BtColor5.Color
        Catch ex As Exception

        End Try

        Try
            TxColor6.BackColor = BtColor6.Color
        Catch ex As Exception

        End Try

        Try
            TxColor7.BackColor = BtColor7.Color
        Catch ex As Exception

        End Try

        Try
            TxColor8.BackColor = BtColor8.Color
        Catch ex As Exception

        End Try

        Try
            TxColor9.BackColor = BtColor9.Color
        Catch ex As Exception

        End Try

        Try
            TxColor10.BackColor = BtColor10.Color
        Catch ex As Exception

        End Try

        Try
            TxColor11.BackColor = BtColor11.Color
        Catch ex As Exception

        End Try

        Try
            TxColor12.BackColor = BtColor12.Color
        Catch ex As Exception

        End Try

        Try
            TxColor13.BackColor = BtColor13.Color
        Catch ex As Exception

        End Try

        Try
            TxColor14.BackColor = BtColor14.Color
        Catch ex As Exception

        End Try

        ' Slot-type rows load after the fixed controls and before CalcHours, which then writes all
        ' controls into Main.SH.
        LoadSlotTypeRows()
        CalcHours()
    End Sub

    ''' <summary>
    ''' Inverse of the step list in LoadData: index 3 gives 15. No selection (-1), or any index
    ''' outside 0 to 7, also gives 15.
    ''' </summary>
    Private Function GetMinutesFromCmTimeBlockMinut() As Integer
        Dim iMinutesBlock As Integer
        Select Case Me.CmTimeBMinut.SelectedIndex
            Case 0
                iMinutesBlock = 1
            Case 1
                iMinutesBlock = 5
            Case 2
                iMinutesBlock = 10
            Case 3
                iMinutesBlock = 15
            Case 4
                iMinutesBlock = 20
            Case 5
                iMinutesBlock = 30
            Case 6
                iMinutesBlock = 45
            Case 7
                iMinutesBlock = 60
            Case Else
                iMinutesBlock = 15
        End Select
        Return iMinutesBlock
    End Function

    ''' <summary>
    ''' Shared by every change handler. It copies the controls into Main.SH, so the in-memory
    ''' settings change on each edit, then lets Main.SH compute the totals.
    ''' </summary>
    Private Sub CalcHours()
        CopyControlsToSH()
        Main.SH.CalcWorkingHours()
        ' Minutes become hours with N2 formatting. For example, 480 minutes per day and 2400 per
        ' week show as 8.00 and 40.00, with the decimal mark of the current culture.
        Me.LbHours.Text = "Hours per day: " & (Main.SH.WorkMinutesPerDay / 60.0).ToString("N2") & " ,  per week: " & (Main.SH.WorkMinutesPerWeek / 60.0).ToString("N2")
    End Sub

    ''' <summary>
    ''' Writes every control into Main.SH without saving. BtSave_Click and CalcHours both rely on
    ''' it.
    ''' </summary>
    Private Sub CopyControlsToSH()
        Main.SH.IsSun = ChIsSun.Checked
        Main.SH.IsMon = ChIsMon.Checked
        Main.SH.IsTue = ChIsTue.Checked
        Main.SH.IsWed = ChIsWed.Checked
        Main.SH.IsThu = ChIsThu.Checked
        Main.SH.IsFri = ChIsFri.Checked
        Main.SH.IsSat = ChIsSat.Checked

        Main.SH.IsChColor1 = ChColor1.Checked
        Main.SH.IsChColor2 = ChColor2.Checked
        Main.SH.IsChColor3 = ChColor3.Checked
        Main.SH.IsChColor4 = ChColor4.Checked
        Main.SH.IsChColor5 = ChColor5.Checked
        Main.SH.IsChColor6 = ChColor6.Checked
        Main.SH.IsChColor7 = ChColor7.Checked
        Main.SH.IsChColor8 = ChColor8.Checked
        Main.SH.IsChColor9 = ChColor9.Checked
        Main.SH.IsChColor10 = ChColor10.Checked
        Main.SH.IsChColor11 = ChColor11.Checked
        Main.SH.IsChColor12 = ChColor12.Checked
        Main.SH.IsChColor13 = ChColor13.Checked
        Main.SH.IsChColor14 = ChColor14.Checked

        ' The day is stored as its index, 0 to 6, in the fixed list from LoadData. The step is
        ' converted from the list index to minutes.
        Main.SH.FirstDayOfWeek = CmFirstDayWeek.SelectedIndex
        Main.SH.TimeBlockMinutes = GetMinutesFromCmTimeBlockMinut()

        ' Reversed work hours are stored swapped. For example, a start of 1020 and an end of 480
        ' are stored as 480 to 1020.
        If CmWorkTimeFr.ValueMinutes > CmWorkTimeTo.ValueMinutes Then
            Main.SH.WorkTimeFr = CmWorkTimeTo.ValueMinutes
            Main.SH.WorkTimeTo = CmWorkTimeFr.ValueMinutes
        Else
            Main.SH.WorkTimeFr = CmWorkTimeFr.ValueMinutes
            Main.SH.WorkTimeTo = CmWorkTimeTo.ValueMinutes
        End If

        ' With no break chosen, both break ends are stored as the work-start combo's value, which
        ' gives a zero-length break. A reversed break is swapped, like the work hours.
        If CmBreakFr.ValueMinutes = -1 Then
            Main.SH.BreakFr = CmWorkTimeFr.ValueMinutes
            Main.SH.BreakTo = CmWorkTimeFr.ValueMinutes
        ElseIf CmBreakFr.ValueMinutes > CmBreakTo.ValueMinutes Then
            Main.SH.BreakFr = CmBreakTo.ValueMinutes
            Main.SH.BreakTo = CmBreakFr.ValueMinutes
        Else
            Main.SH.BreakFr = CmBreakFr.ValueMinutes
            Main.SH.BreakTo = CmBreakTo.ValueMinutes
        End If

        Main.SH.DisHolidays = ChDisHolidays.Checked
        ' Each color keeps its Color, its Name for reloading through Color.FromName, and a brush
        ' refreshed through GetColorBrush.
        Main.SH.Color1.Color = BtColor1.Color
        Main.SH.Color1.ColorName = BtColor1.Color.Name
        Main.SH.Color1.Brush = GetColorBrush(Main.SH.Color1.Brush, Main.SH.Color1.Color)
        Main.SH.Color2.Color = BtColor2.Color
        Main.SH.Color2.ColorName = BtColor2.Color.Name
        Main.SH.Color2.Brush = GetColorBrush(Main.SH.Color2.Brush, Main.SH.Color2.Color)
        Main.SH.Color3.Color = BtColor3.Color
        Main.SH.Color3.ColorName = BtColor3.Color.Name
        Main.SH.Color3.Brush = GetColorBrush(Main.SH.Color3.Brush, Main.SH.Color3.Color)
        Main.SH.Color4.Color = BtColor4.Color
        Main.SH.Color4.ColorName = BtColor4.Color.Name
        Main.SH.Color4.Brush = GetColorBrush(Main.SH.Color4.Brush, Main.SH.Color4.Color)
        Main.SH.Color5.Color = BtColor5.Color
        Main.SH.Color5.ColorName = BtColor5.Color.Name
        Main.SH.Color5.Brush = GetColorBrush(Main.SH.Color5.Brush, Main.SH.Color5.Color)
        Main.SH.Color6.Color = BtColor6.Color
        Main.SH.Color6.ColorName = BtColor6.Color.Name
        Main.SH.Color6.Brush = GetColorBrush(Main.SH.Color6.Brush, Main.SH.Color6.Color)
        Main.SH.Color7.Color = BtColor7.Color
        Main.SH.Color7.ColorName = BtColor7.Color.Name
        Main.SH.Color7.Brush = GetColorBrush(Main.SH.Color7.Brush, Main.SH.Color7.Color)
        Main.SH.Color8.Color = BtColor8.Color
        Main.SH.Color8.ColorName = BtColor8.Color.Name
        Main.SH.Color8.Brush = GetColorBrush(Main.SH.Color8.Brush, Main.SH.Color8.Color)
        Main.SH.Color9.Color = BtColor9.Color
        Main.SH.Color9.ColorName = BtColor9.Color.Name
        Main.SH.Color9.Brush = GetColorBrush(Main.SH.Color9.Brush, Main.SH.Color9.Color)
        Main.SH.Color10.Color = BtColor10.Color
        Main.SH.Color10.ColorName = BtColor10.Color.Name
        Main.SH.Color10.Brush = GetColorBrush(Main.SH.Color10.Brush, Main.SH.Color10.Color)
        Main.SH.Color11.Color = BtColor11.Color
        Main.SH.Color11.ColorName = BtColor11.Color.Name
        Main.SH.Color11.Brush = GetColorBrush(Main.SH.Color11.Brush, Main.SH.Color11.Color)
        Main.SH.Color12.Color = BtColor12.Color
        Main.SH.Color12.ColorName = BtColor12.Color.Name
        Main.SH.Color12.Brush = GetColorBrush(Main.SH.Color12.Brush, Main.SH.Color12.Color)
        Main.SH.Color13.Color = BtColor13.Color
        Main.SH.Color13.ColorName = BtColor13.Color.Name
        Main.SH.Color13.Brush = GetColorBrush(Main.SH.Color13.Brush, Main.SH.Color13.Color)
        Main.SH.Color14.Color = BtColor14.Color
        Main.SH.Color14.ColorName = BtColor14.Color.Name
        Main.SH.Color14.Brush = GetColorBrush(Main.SH.Color14.Brush, Main.SH.Color14.Color)

        ' VB names are not case-sensitive, so cs_ColorLabel is the same member as CS_COLORLABEL.
        ' Placeholder text becomes an empty label; any other text is stored trimmed.
        If Me.TxColor1.Text.Trim = Main.cs_ColorLabel Then
            Main.SH.Color1.Label = ""
        Else
            Main.SH.Color1.Label = Me.TxColor1.Text.Trim

        End If
        If Me.TxColor2.Text.Trim = Main.cs_ColorLabel Then
            Main.SH.Color2.Label = ""
        Else
            Main.SH.Color2.Label = Me.TxColor2.Text.Trim
        End If
        If Me.TxColor3.Text.Trim = Main.cs_ColorLabel Then
            Main.SH.Color3.Label = ""
        Else
            Main.SH.Color3.Label = Me.TxColor3.Text.Trim
        End If
        If Me.TxColor4.Text.Trim = Main.cs_ColorLabel Then
            Main.SH.Color4.Label = ""
        Else
            Main.SH.Color4.Label = Me.TxColor4.Text.Trim
        End If
        If Me.TxColor5.Text.Trim = Main.cs_ColorLabel Then
            Main.SH.Color5.Label = ""
        Else
            Main.SH.Color5.Label = Me.TxColor5.Text.Trim
        End If
        If Me.TxColor6.Text.Trim = Main.cs_ColorLabel Then
            Main.SH.Color6.Label = ""
        Else
            Main.SH.Color6.Label = Me.TxColor6.Text.Trim
        End If
        If Me.TxColor7.Text.Trim = Main.cs_ColorLabel Then
            Main.SH.Color7.Label = ""
        Else
            Main.SH.Color7.Label = Me.TxColor7.Text.Trim
        End If
        If Me.TxColor8.Text.Trim = Main.cs_ColorLabel Then
            Main.SH.Color8.Label = ""
        Else
            Main.SH.Color8.Label = Me.TxColor8.Text.Trim
        End If
        If Me.TxColor9.Text.Trim = Main.cs_ColorLabel Then
            Main.SH.Color9.Label = ""
        Else
            Main.SH.Color9.Label = Me.TxColor9.Text.Trim
        End If
        If Me.TxColor10.Text.Trim = Main.cs_ColorLabel Then
            Main.SH.Color10.Label = ""
        Else
            Main.SH.Color10.Label = Me.TxColor10.Text.Trim
        End If
        If Me.TxColor11.Text.Trim = Main.cs_ColorLabel Then
            Main.SH.Color11.Label = ""
        Else
            Main.SH.Color11.Label = Me.TxColor11.Text.Trim
        End If
        If Me.TxColor12.Text.Trim = Main.cs_ColorLabel Then
            Main.SH.Color12.Label = ""
        Else
            Main.SH.Color12.Label = Me.TxColor12.Text.Trim
        End If
        If Me.TxColor13.Text.Trim = Main.cs_ColorLabel Then
            Main.SH.Color13.Label = ""
        Else
            Main.SH.Color13.Label = Me.TxColor13.Text.Trim
        End If
        If Me.TxColor14.Text.Trim = Main.cs_ColorLabel Then
            Main.SH.Color14.Label = ""
        Else
            Main.SH.Color14.Label = Me.TxColor14.Text.Trim
        End If

    End Sub

    ''' <summary>
    ''' Keeps the current brush when it already has the color; otherwise releases it and makes a
    ''' new one.
    ''' </summary>
    Private Function GetColorBrush(ByVal oldBrush As Drawing.Brush, ByVal newColor As Drawing.Color) As Drawing.SolidBrush
        ' Only a SolidBrush can be reused. The check compares the full Color value, so the same
        ' instance comes back when the picker did not change.
        Dim objSolid As Drawing.SolidBrush = TryCast(oldBrush, Drawing.SolidBrush)
        If objSolid IsNot Nothing AndAlso objSolid.Color = newColor Then
            Return objSolid
        End If
        ' Any other old brush, including a SolidBrush of a different color, is disposed before the
        ' new brush replaces it in Main.SH.
        If oldBrush IsNot Nothing Then
            oldBrush.Dispose()
        End If
        Return New Drawing.SolidBrush(newColor)
    End Function

    ''' <summary>
    ''' Creates SCHEDULESLOTTYPES when it is missing. It seeds six default types whenever the table
    ''' has no rows, so emptying the table brings the defaults back the next time the form opens.
    ''' </summary>
    Private Sub EnsureScheduleSlotTypeTables()
        If Not Main.DS.CheckIfTableExists("SCHEDULESLOTTYPES", False) Then
            ' IF NOT EXISTS keeps the statement harmless if the table turns out to exist. The
            ' 50-character limit on NAME matches the MaxLength of the name box.
            Main.DM.Execute("CREATE TABLE IF NOT EXISTS SCHEDULESLOTTYPES (" &
                            "ID INT NOT NULL AUTO_INCREMENT PRIMARY KEY," &
                            "NAME VARCHAR(50) NOT NULL," &
                            "COLORARGB INT NULL," &
                            "ISACTIVE TINYINT(1) NOT NULL DEFAULT 1," &
                            "SORTORDER INT NOT NULL DEFAULT 0)")
        End If

        ' Colors are stored as signed ARGB integers. An opaque color has alpha 255, so its ToArgb
        ' value is negative, which still fits the signed INT column. SORTORDER values 1 to 6 fix
        ' the initial order.
        If Main.DM.GetFirstRow("SCHEDULESLOTTYPES order by ID") Is Nothing Then
            Main.DM.Execute("INSERT INTO SCHEDULESLOTTYPES (NAME, COLORARGB, ISACTIVE, SORTORDER) VALUES " &
                            "('New Patient'," & Color.LightSkyBlue.ToArgb().ToString() & ",1,1)," &
                            "('Follow-Up'," & Color.LightGreen.ToArgb().ToString() & ",1,2)," &
                            "('Surgery'," & Color.LightCoral.ToArgb().ToString() & ",1,3)," &
                            "('WC'," & Color.MediumAquamarine.ToArgb().ToString() & ",1,4)," &
                            "('Eval'," & Color.Moccasin.ToArgb().ToString() & ",1,5)," &
                            "('Blocked'," & Color.LightGray.ToArgb().ToString() & ",1,6)")
        End If
    End Sub

    ''' <summary>
    ''' Creates the heading and frame of the slot-type section in code, once. Both are added and
    ''' brought to the front; the label is brought forward last, so it draws over the frame's top
    ''' edge.
    ''' </summary>
    Private Sub BuildSlotTypeSection()
        If Not Me.IsSlotTypeSectionBuilt Then
            LbSlotTypes = New BsLabel()
            LbSlotTypes.Font = New Drawing.Font("Microsoft Sans Serif", 8.25!, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(204, Byte))
            LbSlotTypes.ForeColor = Drawing.Color.DarkBlue
            LbSlotTypes.Location = New Drawing.Point(15, 215)
            LbSlotTypes.Name = "LbSlotTypes"
            LbSlotTypes.Size = New Drawing.Size(145, 20)
            LbSlotTypes.TabIndex = 0
            LbSlotTypes.Text = " Schedule Slot Types "
            LbSlotTypes.TextAlign = Drawing.ContentAlignment.MiddleCenter

            SpBoxSlotTypes = New spBox()
            SpBoxSlotTypes.Location = New Drawing.Point(2, 221)
            SpBoxSlotTypes.Name = "SpBoxSlotTypes"
            SpBoxSlotTypes.Size = New Drawing.Size(445, 210)
            SpBoxSlotTypes.TabIndex = 0
            SpBoxSlotTypes.TabStop = False

            Me.Controls.Add(SpBoxSlotTypes)
            Me.Controls.Add(LbSlotTypes)
            Me.Controls.SetChildIndex(SpBoxSlotTypes, 0)
            Me.Controls.SetChildIndex(LbSlotTypes, 0)

            Me.IsSlotTypeSectionBuilt = True
        End If
    End Sub

    ''' <summary>
    ''' Loads SCHEDULESLOTTYPES, ordered by SORTORDER and then NAME, into the editor rows, adding
    ''' rows as needed, then lays out the section.
    ''' </summary>
    Private Sub LoadSlotTypeRows()
        Dim dvSlotType As DataView = Main.DM.GetData("SELECT ID, NAME, COLORARGB, ISACTIVE FROM SCHEDULESLOTTYPES ORDER BY SORTORDER, NAME")
        Dim iVisibleRows As Integer = dvSlotType.Count

        ' An empty table still gets one row slot so the layout has a non-zero height. That row
        ' stays hidden.
        If iVisibleRows = 0 Then
            iVisibleRows = 1
        End If

        ' Rows are only added, never removed. With 6 table rows and an empty list, indexes 0 to 5
        ' each add one row. A later call with fewer rows hides the rest.
        For iRowIndex As Integer = SlotTypeRows.Count To iVisibleRows - 1
            AddSlotTypeRow()
        Next

        For iRowIndex As Integer = 0 To SlotTypeRows.Count - 1
            Dim objRow As SlotTypeEditorRow = CType(SlotTypeRows(iRowIndex), SlotTypeEditorRow)

            ' Rows beyond the data are cleared, hidden and given Id 0, which SaveSlotTypeRows
            ' skips.
            If iRowIndex < dvSlotType.Count Then
                objRow.Id = CInt(dvSlotType(iRowIndex)("ID"))
                objRow.TxName.Text = CStr(dvSlotType(iRowIndex)("NAME")).Trim

                Dim iArgb As Integer = CInt(dvSlotType(iRowIndex)("COLORARGB"))
                ' The name box is tinted here directly because SlotTypeColorChanged does nothing
                ' while IsLoaded is False.
                objRow.BtColor.Color = Color.FromArgb(iArgb)
                objRow.TxName.BackColor = objRow.BtColor.Color
                objRow.ChActive.Checked = CBool(dvSlotType(iRowIndex)("ISACTIVE"))

                objRow.TxName.Visible = True
                objRow.BtColor.Visible = True
                objRow.ChActive.Visible = True
            Else
                objRow.Id = 0
                objRow.TxName.Text = ""
                objRow.TxName.BackColor = SystemColors.Control
                objRow.BtColor.Color = SystemColors.Control
                objRow.ChActive.Checked = False

                objRow.TxName.Visible = False
                objRow.BtColor.Visible = False
                objRow.ChActive.Visible = False
            End If
        Next

        ' The loaded values now live in the controls, so the table data is cleared and the view
        ' disposed.
        If Not dvSlotType.Table Is Nothing Then
            dvSlotType.Table.Clear()
        End If
        dvSlotType.Dispose()

        ' Laid out for the number of data rows, at least one, not for the number of row controls.
        LayoutSlotTypeSection(iVisibleRows)
    End Sub

    ''' <summary>
    ''' Creates one row: a name box, a color picker and an active check box. They are added straight
    ''' to the form and brought to the front so they draw over the SpBoxSlotTypes frame;
    ''' LoadSlotTypeRows sets their values and visibility.
    ''' </summary>
    Private Sub AddSlotTypeRow()
        Dim objRow As New SlotTypeEditorRow

        objRow.TxName = New TextBox()
        objRow.TxName.BackColor = SystemColors.Control
        ' 50 matches the VARCHAR(50) NAME column.
        objRow.TxName.MaxLength = 50
        objRow.TxName.Size = New Drawing.Size(85, 20)

        objRow.BtColor = New RalmeVio.ColorPicker()
        objRow.BtColor.Color = SystemColors.Control
        objRow.BtColor.TextDisplayed = False
        objRow.BtColor.Size = New Drawing.Size(36, 23)
        ' The Tag links the picker to its name box, so the single SlotTypeColorChanged handler
        ' knows which box to tint.
        objRow.BtColor.Tag = objRow.TxName
        AddHandler objRow.BtColor.ColorChanged, AddressOf SlotTypeColorChanged

        objRow.ChActive = New RalmeVio.BsCheckBox()
        objRow.ChActive.AutoSize = True

        Me.Controls.Add(objRow.TxName)
        Me.Controls.Add(objRow.BtColor)
        Me.Controls.Add(objRow.ChActive)
        Me.Controls.SetChildIndex(objRow.TxName, 0)
        Me.Controls.SetChildIndex(objRow.BtColor, 0)
        Me.Controls.SetChildIndex(objRow.ChActive, 0)

        Me.SlotTypeRows.Add(objRow)
    End Sub

    ''' <summary>
    ''' Places rows in two columns of ceil(visibleRows/2) rows, 30 pixels apart starting at y 240.
    ''' It sizes the frame to fit and shifts the sections below by the frame height plus 18.
    ''' </summary>
    Private Sub LayoutSlotTypeSection(ByVal visibleRows As Integer)
        ' Example: 6 rows give 3 per column and a height of 18 + 90 + 14 = 122. 5 rows also give 3
        ' per column, so the second column holds two.
        Dim iHalfRows As Integer = CInt(Math.Ceiling(visibleRows / 2))
        Dim iSectionHeight As Integer = 18 + (iHalfRows * 30) + 14
        Me.SpBoxSlotTypes.Height = iSectionHeight

        For iRowIndex As Integer = 0 To SlotTypeRows.Count - 1
            Dim objRow As SlotTypeEditorRow = CType(SlotTypeRows(iRowIndex), SlotTypeEditorRow)
            ' Example with 3 per column: row 4 falls in column Int(4/3) = 1 at position 1, so its
            ' top is 240 + 30 = 270.
            Dim iColumn As Integer = CInt(Int(iRowIndex / iHalfRows))
            Dim iIndexInColumn As Integer = iRowIndex Mod iHalfRows
            Dim iTop As Integer = 240 + (iIndexInColumn * 30)
            Dim iCheckLeft As Integer
            Dim iTextLeft As Integer
            Dim iColorLeft As Integer

            If iColumn = 0 Then
                iCheckLeft = 6
                iTextLeft = 27
                iColorLeft = 118
            Else
                iCheckLeft = 235
                iTextLeft = 256
                iColorLeft = 347
            End If

            objRow.ChActive.Location = New Drawing.Point(iCheckLeft, iTop + 1)
            objRow.TxName.Location = New Drawing.Point(iTextLeft, iTop)
            objRow.BtColor.Location = New Drawing.Point(iColorLeft, iTop - 2)
        Next

        ' Example: a 122-pixel frame moves the lower sections down by 140.
        Dim iShiftDistance As Integer = iSectionHeight + 18
        RepositionColorLabelsSection(iShiftDistance)
    End Sub

    ''' <summary>
    ''' Moves the designer's color-label section and the Save and Cancel buttons down by delta and
    ''' grows the client area by the same amount, at most once per form.
    ''' </summary>
    Private Sub RepositionColorLabelsSection(ByVal delta As Integer)
        If Not Me.IsSlotTypeLayoutShifted Then
            Dim objControls() As Control = {Me.BsLabel1, Me.SpBox5, Me.TxColor1, Me.TxColor2, Me.TxColor3, Me.TxColor4, Me.TxColor5, Me.TxColor6,
                                            Me.TxColor7, Me.TxColor8, Me.TxColor9, Me.TxColor10, Me.TxColor11, Me.TxColor12, Me.TxColor13, Me.TxColor14,
                                            Me.BtColor1, Me.BtColor2, Me.BtColor3, Me.BtColor4, Me.BtColor5, Me.BtColor6, Me.BtColor7, Me.BtColor8,
                                            Me.BtColor9, Me.BtColor10, Me.BtColor11, Me.BtColor12, Me.BtColor13, Me.BtColor14,
                                            Me.ChColor1, Me.ChColor2, Me.ChColor3, Me.ChColor4, Me.ChColor5, Me.ChColor6, Me.ChColor7, Me.ChColor8,
                                            Me.ChColor9, Me.ChColor10, Me.ChColor11, Me.ChColor12, Me.ChColor13, Me.ChColor14, Me.BtSave, Me.BtCancel}

            For iIndex As Integer = 0 To objControls.Length - 1
                objControls(iIndex).Top += delta
            Next

            ' Only the height changes; the width is kept.
            Me.ClientSize = New Size(Me.ClientSize.Width, Me.ClientSize.Height + delta)
            Me.IsSlotTypeLayoutShifted = True
        End If
    End Sub

    ''' <summary>
    ''' Writes each loaded row back with its current name, color, active flag and position. Rows
    ''' with Id 0 are not written, and no new rows are inserted.
    ''' </summary>
    Private Function SaveSlotTypeRows() As Boolean
        For iRowIndex As Integer = 0 To SlotTypeRows.Count - 1
            Dim objRow As SlotTypeEditorRow = CType(SlotTypeRows(iRowIndex), SlotTypeEditorRow)

            If objRow.Id > 0 Then
                ' A blank name stops the save and focuses the box. Rows before it in the list have
                ' already been updated by then.
                If objRow.TxName.Text.Trim = "" Then
                    Main.Msg("Slot type name is required")
                    objRow.TxName.Focus()
                    Return False
                Else
                    ' Backslashes are doubled before quotes so the name stays one SQL string
                    ' literal; for example, O'Neil is sent as O''Neil. SORTORDER becomes the row's
                    ' list position plus one, so row 0 gets 1.
                    Main.DM.Execute("UPDATE SCHEDULESLOTTYPES SET " &
                                    "NAME = '" & objRow.TxName.Text.Trim.Replace("\", "\\").Replace("'", "''") & "', " &
                                    "COLORARGB = " & objRow.BtColor.Color.ToArgb().ToString() & ", " &
                                    "ISACTIVE = " & If(objRow.ChActive.Checked, "1", "0") & ", " &
                                    "SORTORDER = " & (iRowIndex + 1).ToString() & " " &
                                    "WHERE ID = " & objRow.Id.ToString())
                End If
            End If
        Next

        ' Runs only after every row has been written.
        Main.SH.ClearSlotTypeColorCache()
        Return True
    End Function

    ''' <summary>
    ''' Shared by all slot-type pickers; the Tag set in AddSlotTypeRow is the name box to tint. It
    ''' is skipped while loading, because LoadSlotTypeRows tints the box itself.
    ''' </summary>
    Private Sub SlotTypeColorChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Me.IsLoaded Then
            Dim btColor As ColorPicker = CType(sender, ColorPicker)
            CType(btColor.Tag, TextBox).BackColor = btColor.Color
        End If
    End Sub

    ''' <summary>
    ''' Runs when the window handle is destroyed and passes this form to Main.RF.Close.
    ''' </summary>
    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        Main.RF.Close(Me)
    End Sub

    ''' <summary>
    ''' One row of editor controls. Id is the SCHEDULESLOTTYPES key, or 0 for a hidden row with no
    ''' data.
    ''' </summary>
    Private Class SlotTypeEditorRow
        Public Id As Integer
        Public TxName As TextBox
        Public BtColor As RalmeVio.ColorPicker
        Public ChActive As RalmeVio.BsCheckBox
    End Class
End Class
