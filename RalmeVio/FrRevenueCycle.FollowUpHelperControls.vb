' Builds the claim follow-up views of the revenue-cycle form from plain Labels and Panels placed
' at fixed pixel positions: section titles, stacked caption/value pairs, metric chips, badges and
' script lines whose text runs are measured and laid end to end. LoadFollowUpClaimTimeline drives
' the timeline. It clears the panel, reads the claim's PAYNADJ rows newest first, turns each row
' into text through the history helpers, and draws one 86-pixel row per entry with
' AddFollowUpTimelineRow. The Edit and Delete labels on those rows call back into the same reload.
' The result combo box is filled by LoadFollowUpResultItems from fixed entries plus
' FollowUpCustomResults, and ShowAddFollowUpResultDialog adds to that list after a successful
' insert.
Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    Private Sub AddFollowUpSectionTitle(parent As Control, text As String, x As Integer, y As Integer)
        ' The band starts at 0 and spans the whole parent width, so its shaded background runs
        ' edge to edge. The x argument only feeds the left padding (x + 2), which lines the title
        ' text up with content placed at x.
        Dim label As New Label With {
            .AutoSize = False,
            .Bounds = New Rectangle(0, y, parent.Width, 22),
            .Text = text,
            .BackColor = Color.FromArgb(232, 240, 250),
            .ForeColor = Color.FromArgb(38, 55, 80),
            .Font = New Font(Font.FontFamily, 7.5F, FontStyle.Bold),
            .TextAlign = ContentAlignment.MiddleLeft,
            .Padding = New Padding(x + 2, 0, 0, 0)
        }
        parent.Controls.Add(label)
    End Sub

    Private Sub AddFollowUpStackInfo(parent As Control, caption As String, value As String, x As Integer, y As Integer, valueColor As Color)
        ' Caption and value are stacked 16 pixels apart, and both are parent.Width - 2x wide,
        ' which leaves the same margin on each side. For example, a 300-pixel parent with x = 12
        ' gives 276-pixel labels.
        AddFollowUpModernLabel(parent, caption, x, y, parent.Width - x * 2, 16, Color.FromArgb(118, 132, 155), 7, False)
        AddFollowUpModernLabel(parent, value, x, y + 16, parent.Width - x * 2, 20, valueColor, 8.5F, True)
    End Sub

    Private Function AddFollowUpBadge(parent As Control, text As String, x As Integer, y As Integer, w As Integer, foreColor As Color) As Label
        ' The strip button is drawn as a left-aligned tag with a 24-pixel height, and it is
        ' returned so the caller can change its text or position later.
        Dim lb = CreateActionStripButton(text, x, y, w, 24, Color.FromArgb(239, 247, 255), foreColor, Color.FromArgb(163, 204, 255), False)
        lb.Font = New Font("Segoe UI", 7.5F, FontStyle.Regular)
        lb.TextAlign = ContentAlignment.MiddleLeft
        lb.Padding = New Padding(10, 0, 8, 0)
        parent.Controls.Add(lb)
        Return lb
    End Function

    Private Sub AddFollowUpScriptLine(parent As Control, text1 As String, bold1 As String, text2 As String, bold2 As String, text3 As String, x As Integer, y As Integer, blue As Color, ink As Color)
        ' Each run starts where the previous one ended, so plain and bold fragments read as one
        ' sentence. For example, if text1 measures 40 pixels at x = 10, bold1 starts at 50.
        Dim currentX = x
        currentX = AddFollowUpScriptRun(parent, text1, currentX, y, ink, False)
        currentX = AddFollowUpScriptRun(parent, bold1, currentX, y, ink, True)
        currentX = AddFollowUpScriptRun(parent, text2, currentX, y, ink, False)
        currentX = AddFollowUpScriptRun(parent, bold2, currentX, y, ink, True)
        AddFollowUpScriptRun(parent, text3, currentX, y, ink, False)
    End Sub

    Private Function AddFollowUpScriptRun(parent As Control, text As String, x As Integer, y As Integer, foreColor As Color, bold As Boolean) As Integer
        ' A null or empty fragment adds no label and returns x unchanged, so callers can pass ""
        ' for parts of the script they do not need.
        If String.IsNullOrEmpty(text) Then Return x
        Dim runFont = New Font(Font.FontFamily, 8.5F, If(bold, FontStyle.Bold, FontStyle.Regular))
        ' The text is measured with NoPadding inside a 1000x20 box, and that width decides where
        ' the next run begins. The label itself gets 2 extra pixels so the last glyph is not
        ' clipped.
        Dim runSize = TextRenderer.MeasureText(text, runFont, New Size(1000, 20), TextFormatFlags.NoPadding)
        Dim lb As New Label With {
            .AutoSize = False,
            .Bounds = New Rectangle(x, y, runSize.Width + 2, 18),
            .Text = text,
            .BackColor = parent.BackColor,
            .ForeColor = foreColor,
            .Font = runFont,
            .TextAlign = ContentAlignment.MiddleLeft
        }
        parent.Controls.Add(lb)
        ' The measured width is returned without the 2-pixel slack, so neighbouring labels overlap
        ' slightly instead of leaving a visible gap.
        Return x + runSize.Width
    End Function

    Private Sub AddFollowUpScriptQuestion(parent As Control, text As String, x As Integer, y As Integer, blue As Color)
        ' The width never drops below 220 pixels, so a question still gets a usable line when the
        ' parent is narrow or x is large.
        AddFollowUpModernLabel(parent, text, x, y, Math.Max(220, parent.Width - x * 2), 18, blue, 8.5F, False)
    End Sub

    Private Sub AddFollowUpHeaderMetric(parent As Control, caption As String, value As String, x As Integer, y As Integer, w As Integer, isMoney As Boolean)
        ' The caption is only upper-cased for display. The STATUS and NEXT STEP checks below
        ' compare the caption exactly as it was passed, so "Status" takes the plain-value path.
        AddFollowUpModernLabel(parent, caption.ToUpperInvariant(), x, y, w, 14, Color.FromArgb(118, 132, 155), 6.5F, True)
        If caption = "STATUS" OrElse caption = "NEXT STEP" Then
            Dim chipBack = If(caption = "STATUS", Color.FromArgb(255, 241, 226), Color.FromArgb(255, 251, 235))
            Dim chipFore = If(caption = "STATUS", Color.FromArgb(198, 86, 0), Color.FromArgb(217, 119, 6))
            Dim chipBorder = If(caption = "STATUS", Color.FromArgb(255, 237, 213), Color.FromArgb(253, 230, 138))
            ' STATUS gets an orange chip and NEXT STEP an amber chip. Both sit 18 pixels below the
            ' caption and are 28 pixels high, and the early Return skips the plain value label.
            Dim chip = CreateActionStripButton(value, x, y + 18, w, 28, chipBack, chipFore, chipBorder, True)
            chip.Font = New Font("Segoe UI", 8.0F, FontStyle.Bold)
            parent.Controls.Add(chip)
            Return
        End If

        ' PAYER values are drawn one point smaller (9 instead of 10), and money values are drawn
        ' red in place of the dark ink colour.
        Dim fontSize = If(caption = "PAYER", 9.0F, 10.0F)
        AddFollowUpModernLabel(parent, value, x, y + 16, w, 32, If(isMoney, Color.FromArgb(220, 38, 38), Color.FromArgb(12, 24, 38)), fontSize, True)
    End Sub

    Private Sub AddFollowUpTopMetric(parent As Control, caption As String, value As String, x As Integer, w As Integer, isMoney As Boolean)
        ' Both labels use fixed heights within the parent (12 for the caption, 36 for the value),
        ' so every top metric lines up in one row and only x and w vary.
        Dim lbCaption As New Label With {
            .Text = caption,
            .Bounds = New Rectangle(x, 12, w, 16),
            .Font = New Font(Font.FontFamily, 7, FontStyle.Regular),
            .ForeColor = Color.FromArgb(80, 90, 105)
        }
        parent.Controls.Add(lbCaption)

        Dim lbValue As New Label With {
            .Text = value,
            .Bounds = New Rectangle(x, 36, w, 22),
            .Font = New Font(Font.FontFamily, 9, FontStyle.Bold),
            .ForeColor = If(isMoney, Color.DarkRed, Color.Black)
        }
        parent.Controls.Add(lbValue)
    End Sub

    Private Function CreateFollowUpPanel(title As String, x As Integer, y As Integer, w As Integer, h As Integer, headerColor As Color, titleColor As Color) As Panel
        Dim pnl As New Panel With {
            .Bounds = New Rectangle(x, y, w, h),
            .BackColor = Color.White,
            .BorderStyle = BorderStyle.None
        }
        ' Each paint draws the rounded 8-pixel border, and each resize recomputes the rounded clip
        ' region. The handlers stay attached for the lifetime of the panel.
        AddHandler pnl.Paint, Sub(sender, e) PaintRoundedPanel(DirectCast(sender, Control), e.Graphics, Color.FromArgb(226, 232, 240), 8)
        AddHandler pnl.Resize, Sub(sender, e) SetRoundedRegion(DirectCast(sender, Control), 8)

        ' The title occupies the top 25 pixels at the full initial width, so callers place the
        ' panel's content below y = 25.
        Dim lbTitle As New Label With {
            .Text = title,
            .Bounds = New Rectangle(0, 0, w, 25),
            .BackColor = Color.White,
            .ForeColor = Color.FromArgb(12, 24, 38),
            .Font = New Font(Font.FontFamily, 8, FontStyle.Bold),
            .Padding = New Padding(10, 0, 0, 0),
            .TextAlign = ContentAlignment.MiddleLeft
        }
        pnl.Controls.Add(lbTitle)

        Return pnl
    End Function

    Private Sub AddFollowUpInfoRow(parent As Control, caption As String, value As String, y As Integer, Optional valueColor As Color = Nothing)
        ' An omitted colour arrives as the empty Color value, so both an omitted argument and
        ' Color.Empty draw the value in black.
        If valueColor = Nothing Then valueColor = Color.Black
        Dim lbCaption As New Label With {
            .Text = caption,
            .Bounds = New Rectangle(14, y, 112, 18),
            .ForeColor = Color.FromArgb(70, 80, 95)
        }
        parent.Controls.Add(lbCaption)

        ' The caption column is 112 pixels wide starting at 14. The value starts at 130 and is
        ' parent.Width - 142 wide, which leaves a 12-pixel right margin.
        Dim lbValue As New Label With {
            .Text = value,
            .Bounds = New Rectangle(130, y, parent.Width - 142, 18),
            .Font = New Font(Font, FontStyle.Bold),
            .ForeColor = valueColor
        }
        parent.Controls.Add(lbValue)
    End Sub

    Private Function GetFollowUpQuickNoteText(quickNote As String) As String
        ' A null or whitespace-only note becomes "None". GetFollowUpTimelineSubText compares
        ' against "None" without regard to case and leaves such notes out of the compact summary.
        If quickNote Is Nothing OrElse quickNote.Trim().Length = 0 Then Return "None"
        Return quickNote.Trim()
    End Function

    ''' <summary>
    ''' Derives payer level text from the data row's BILLTO value.
    ''' </summary>
    Private Function GetFollowUpPayerLevelText(row As DataRowView) As String
        ' A missing row, a missing BILLTO column or a DBNull value all fall back to the generic
        ' "Payer" label instead of failing on CInt.
        If row Is Nothing OrElse Not row.Row.Table.Columns.Contains("BILLTO") OrElse IsDBNull(row("BILLTO")) Then
            Return "Payer"
        End If

        Dim billto As Integer = CInt(row("BILLTO"))
        If billto = Main.PRIMARY Then Return "Primary"
        If billto = Main.SECONDARY Then Return "Secondary"
        If billto = Main.TERTIARY Then Return "Tertiary"
        ' An INDEPENDENT bill-to is reported as workers' comp only when IsWorkersCompClaim
        ' confirms it for this row; otherwise it is shown as Primary.
        If billto = Main.INDEPENDENT Then
            If IsWorkersCompClaim(row.Row, Main.INDEPENDENT) Then Return "Workers' Comp"
            Return "Primary"
        End If
        If billto = Main.PATIENT Then Return "Patient"
        ' Any bill-to value that matches none of the Main constants also reads "Payer".
        Return "Payer"
    End Function

    ''' <summary>
    ''' Populates a ComboBox with the standard follow-up result options.
    ''' </summary>
    Private Sub LoadFollowUpResultItems(cmResult As ComboBox)
        ' The list is cleared first so repeated loads do not duplicate entries. Index 0 is always
        ' the "+ Add New Result..." action, the fixed results follow at 1 through 7, and custom
        ' results are appended in the order of FollowUpCustomResults.
        cmResult.Items.Clear()
        cmResult.Items.Add("+ Add New Result...")
        cmResult.Items.Add("Still processing")
        cmResult.Items.Add("Not received")
        cmResult.Items.Add("Denied")
        cmResult.Items.Add("Paid")
        cmResult.Items.Add("Need information")
        cmResult.Items.Add("Rebill required")
        cmResult.Items.Add("Other")
        For Each customType In FollowUpCustomResults
            cmResult.Items.Add(customType)
        Next
    End Sub

    Private Sub ShowAddFollowUpResultDialog(cmResult As ComboBox)
        ' The combo box Tag is read as the index to restore when the dialog is cancelled. A
        ' missing or non-numeric Tag falls back to 1, the first real result after the add action
        ' at 0.
        Dim lastIndex As Integer = 1
        If cmResult.Tag IsNot Nothing AndAlso IsNumeric(cmResult.Tag) Then lastIndex = CInt(cmResult.Tag)

        Using frm As New Form()
            frm.Text = "Add Follow-Up Result"
            frm.StartPosition = FormStartPosition.CenterParent
            frm.FormBorderStyle = FormBorderStyle.FixedDialog
            frm.MinimizeBox = False
            frm.MaximizeBox = False
            frm.ClientSize = New Size(360, 118)

            Dim lb As New Label With {.Text = "New result:", .Bounds = New Rectangle(12, 18, 80, 20)}
            frm.Controls.Add(lb)
            Dim tb As New TextBox With {.Bounds = New Rectangle(96, 16, 248, 22)}
            frm.Controls.Add(tb)
            Dim btnSave As New Button With {.Text = "Save", .Bounds = New Rectangle(178, 72, 78, 28)}
            frm.Controls.Add(btnSave)
            Dim btnCancel As New Button With {.Text = "Cancel", .Bounds = New Rectangle(266, 72, 78, 28), .DialogResult = DialogResult.Cancel}
            frm.Controls.Add(btnCancel)
            frm.CancelButton = btnCancel

            ' Save closes the dialog with OK even when the text is empty or the insert fails, so
            ' the restore branch below runs only on Cancel or the close box.
            AddHandler btnSave.Click, Sub(s, args)
                                          Dim newResult = tb.Text.Trim()
                                          ' Single quotes in the entered text are doubled inside
                                          ' the SQL literal. The result is added to
                                          ' FollowUpCustomResults and history only when Execute
                                          ' reports success, so a failed insert leaves the
                                          ' in-memory list unchanged.
                                          If newResult.Length > 0 AndAlso Main.DM.Execute("INSERT INTO FOLLOWUP_TYPES (FOLLOWUP_TYPE, ACTION) VALUES ('" & newResult.Replace("'", "''") & "', 'add')", True) Then
                                              FollowUpCustomResults.Add(newResult)
                                              PrintHistory("Follow Up type " & newResult & " added.")
                                          End If
                                          frm.DialogResult = DialogResult.OK
                                      End Sub

            ' This method does not add the new result to cmResult.Items. Only
            ' FollowUpCustomResults grows, and LoadFollowUpResultItems reads that list when the
            ' combo box is refilled.
            If frm.ShowDialog(cmResult.FindForm()) <> DialogResult.OK Then
                ' User cancelled — restore previous selection
                If lastIndex >= 0 AndAlso lastIndex < cmResult.Items.Count Then
                    cmResult.SelectedIndex = lastIndex
                ElseIf cmResult.Items.Count > 1 Then
                    cmResult.SelectedIndex = 1
                End If
            End If
        End Using
    End Sub

#Region "Follow-Up Timeline"

    Private Sub LoadFollowUpClaimTimeline(pnlTimeline As Panel, idClaim As Integer, Optional lbHistorySummary As Label = Nothing, Optional lbTimelineInsight As Label = Nothing)
        ' These defaults remain in the summary when the claim has no rows or the query fails
        ' before the first row is read.
        Dim lastText = "No activity"
        Dim nextText = "Follow up"
        Dim isWorkersComp = IsWorkersCompClaim(idClaim)
        Dim rowIndex As Integer = 0
        Dim billedText As String = ""

        ' With a null panel the query still runs and the summary labels are still updated, but
        ' AddFollowUpTimelineRow returns without drawing anything.
        If pnlTimeline IsNot Nothing Then
            pnlTimeline.SuspendLayout()
            ' An empty panel gives an array with upper bound -1, which is a zero-length array, so
            ' CopyTo and the disposal below handle the first load without special cases.
            Dim oldControls(pnlTimeline.Controls.Count - 1) As Control
            pnlTimeline.Controls.CopyTo(oldControls, 0)
            pnlTimeline.Controls.Clear()
            ' Old rows are disposed once the current event has returned, because a reload can
            ' start from a click on one of them.
            If pnlTimeline.IsHandleCreated Then
                pnlTimeline.BeginInvoke(New Action(Sub() DisposeFollowUpTimelineControls(oldControls)))
            Else
                DisposeFollowUpTimelineControls(oldControls)
            End If
        End If

        Try
            ' Sorting by date descending, with ID descending as the tie-breaker, makes row 0 the
            ' newest entry. That row supplies the Last and Next text below, and the order also
            ' decides which rows get the connector lines and the insight strip.
            Dim historyView = Main.DM.GetData("SELECT ID, PNBDATE, PNBTYPE, PNBTYPE2, AMOUNT, NOTE FROM PAYNADJ WHERE IDCLAIMS = " & idClaim.ToString() & " ORDER BY PNBDATE DESC, ID DESC", True)
            If historyView IsNot Nothing Then
                For rowNumber As Integer = 0 To historyView.Count - 1
                    Dim row = historyView(rowNumber)
                    Dim displayDate As String = ""
                    Dim amountText As String = ""
                    Dim displayType = GetFollowUpHistoryType(row)
                    Dim eventText = GetFollowUpTimelineEventText(row, displayType, isWorkersComp)
                    GetFollowUpHistoryLastActivity(row, displayType, isWorkersComp)
                    Dim nextStep = GetFollowUpHistoryNextStep(row, displayType)

                    ' The date is formatted as MM/dd/yyyy and the amount with the current
                    ' culture's currency format. A missing column or DBNull leaves the text empty,
                    ' which hides the amount label.
                    If row.Row.Table.Columns.Contains("PNBDATE") AndAlso Not IsDBNull(row("PNBDATE")) Then displayDate = CDate(row("PNBDATE")).ToString("MM/dd/yyyy")
                    If row.Row.Table.Columns.Contains("AMOUNT") AndAlso Not IsDBNull(row("AMOUNT")) Then amountText = CDec(row("AMOUNT")).ToString("c")

                    Dim timelineSubText = GetFollowUpTimelineSubText(row, displayDate, displayType)

                    ' Only the newest row sets the Last and Next values, so the summary reflects
                    ' the most recent activity even though every row is drawn.
                    If rowNumber = 0 Then
                        lastText = eventText
                        nextText = nextStep
                    End If

                    If displayType = "Billed" Then billedText = eventText

                    Dim paynAdjId As Integer = 0
                    If row.Row.Table.Columns.Contains("ID") AndAlso Not IsDBNull(row("ID")) Then paynAdjId = CInt(row("ID"))
                    ' Edit and Delete appear only when IsEditableFollowUpTimelineEntry allows them
                    ' and the row has a positive ID, which AddFollowUpTimelineRow checks again
                    ' along with idClaim.
                    Dim canEdit = IsEditableFollowUpTimelineEntry(row)
                    AddFollowUpTimelineRow(pnlTimeline, rowIndex, timelineSubText, eventText, amountText, displayType, paynAdjId, idClaim, lbHistorySummary, lbTimelineInsight, canEdit)
                    rowIndex += 1
                Next
            End If
        Catch
        End Try

        If rowIndex = 0 Then
            ' The placeholder uses the "System" type, so it is drawn grey with a System badge. IDs
            ' of 0 keep Edit and Delete from appearing on it.
            AddFollowUpTimelineRow(pnlTimeline, 0, "", "No claim timeline found.", "", "System", 0, 0, Nothing, Nothing, False)
        End If

        ' For example, with no rows this reads "Last: No activity  •  Next: Follow up".
        If lbHistorySummary IsNot Nothing Then lbHistorySummary.Text = "Last: " & lastText & "  •  Next: " & nextText
        If lbTimelineInsight IsNot Nothing Then
            If billedText.Trim().Length > 0 Then
                lbTimelineInsight.Text = rowIndex.ToString() & " events"
            Else
                lbTimelineInsight.Text = rowIndex.ToString() & " events"
            End If
        End If
        ' The resume matches the SuspendLayout at the top, so all rows added in between are laid
        ' out in one pass.
        If pnlTimeline IsNot Nothing Then pnlTimeline.ResumeLayout()
    End Sub

    Private Sub AddFollowUpTimelineHeader(parent As Panel)
    End Sub

    Private Sub DisposeFollowUpTimelineControls(controls As Control())
        For Each ctl In controls
            ' Children are copied to an array because disposing a control removes it from its
            ' parent's collection, which would change the collection during a For Each. They are
            ' handled depth-first, before their parent.
            Dim children(ctl.Controls.Count - 1) As Control
            ctl.Controls.CopyTo(children, 0)
            DisposeFollowUpTimelineControls(children)
            ' Removed controls without their own font report the shared default font.
            Dim ctlFont = ctl.Font
            ctl.Dispose()
            If ctlFont IsNot Control.DefaultFont Then ctlFont.Dispose()
        Next
    End Sub

    Private Sub AddFollowUpTimelineRow(parent As Panel, rowIndex As Integer, eventDate As String, eventText As String, amountText As String, Optional displayType As String = "", Optional paynAdjId As Integer = 0, Optional idClaim As Integer = 0, Optional lbHistorySummary As Label = Nothing, Optional lbTimelineInsight As Label = Nothing, Optional canEditFollowUp As Boolean = False)
        ' paynAdjId and idClaim are captured in the delete/edit click handlers.
        If parent Is Nothing Then Return

        Const rowHeight As Integer = 86
        ' Rows are stacked at fixed offsets, so rowIndex 2 starts at y = 172. Every child control
        ' of the row is positioned relative to that y.
        Dim y As Integer = rowIndex * rowHeight
        Dim dotColor = GetFollowUpTimelineDotColor(displayType, rowIndex)
        Dim badgeText = GetFollowUpTimelineBadgeText(eventText, displayType)
        ' System entries and any event whose text contains "created" count as completed and are
        ' drawn in muted grey.
        Dim isCompleted = (displayType = "System") OrElse (eventText.IndexOf("created", StringComparison.OrdinalIgnoreCase) >= 0)

        ' Only the first three rows get the vertical connector from the dot downward and the
        ' bottom separator (see the matching check at the end). Later rows show just their dot.
        If rowIndex < 3 Then
            Dim line As New Label With {.Bounds = New Rectangle(12, y + 22, 1, rowHeight - 22), .BackColor = Color.FromArgb(226, 232, 240)}
            parent.Controls.Add(line)
        End If

        Dim dot As New Label With {.Bounds = New Rectangle(8, y + 8, 10, 10), .BackColor = dotColor}
        parent.Controls.Add(dot)
        ' A 10x10 label with a 5-pixel corner radius turns the dot into a circle.
        SetRoundedRegion(dot, 5)

        Dim lbEvent As New Label With {
            .AutoSize = False,
            .Bounds = New Rectangle(38, y, Math.Max(220, parent.Width - 180), 24),
            .Text = eventText,
            .BackColor = parent.BackColor,
            .ForeColor = If(isCompleted, Color.FromArgb(148, 163, 184), Color.FromArgb(12, 24, 38)),
            .Font = New Font(Font.FontFamily, 10, FontStyle.Bold)
        }
        parent.Controls.Add(lbEvent)

        Dim isFollowUpNote = (displayType = "Note") AndAlso eventText.StartsWith("Followed up", StringComparison.OrdinalIgnoreCase)
        ' Follow-up notes get a wide, 34-pixel-high meta line so the date plus the
        ' Ref/Action/Quick Note summary can wrap to two lines, and their badge moves down to y +
        ' 58. Other rows keep an 82-pixel meta line with the badge beside it at x = 122.
        Dim metaWidth = If(isFollowUpNote, Math.Max(220, parent.Width - 172), 82)
        Dim metaHeight = If(isFollowUpNote, 34, 18)

        Dim lbMeta As New Label With {
            .AutoSize = False,
            .Bounds = New Rectangle(38, y + 26, metaWidth, metaHeight),
            .Text = eventDate,
            .BackColor = parent.BackColor,
            .ForeColor = Color.FromArgb(148, 163, 184),
            .Font = New Font(Font.FontFamily, 8, FontStyle.Regular),
            .AutoEllipsis = True
        }
        parent.Controls.Add(lbMeta)

        If badgeText.Trim().Length > 0 Then
            ' Badge text longer than 8 characters gets a wider pill. For example, "Secondary" (9
            ' characters) gets 82 pixels and "Primary" gets 70.
            Dim badgeWidth = If(badgeText.Length > 8, 82, 70)
            AddFollowUpTimelineSmallBadge(parent, badgeText, 122, If(isFollowUpNote, y + 58, y + 26), badgeWidth)
        End If

        If amountText.Trim().Length > 0 Then
            Dim lbAmount As New Label With {
                .AutoSize = False,
                .Bounds = New Rectangle(parent.Width - 128, y, 112, 24),
                .TextAlign = ContentAlignment.MiddleRight,
                .Text = amountText,
                .BackColor = parent.BackColor,
                .Font = New Font(Font.FontFamily, 10, FontStyle.Bold),
                .ForeColor = If(isCompleted, Color.FromArgb(148, 163, 184), Color.FromArgb(12, 24, 38))
            }
            parent.Controls.Add(lbAmount)
        End If

        ' Inline Edit / Delete controls for editable follow-up entries
        If canEditFollowUp AndAlso paynAdjId > 0 AndAlso idClaim > 0 Then
            Dim lbEdit As New Label With {
                .AutoSize = False,
                .Bounds = New Rectangle(parent.Width - 104, y + 28, 36, 18),
                .Text = "Edit",
                .TextAlign = ContentAlignment.MiddleCenter,
                .BackColor = parent.BackColor,
                .ForeColor = Color.FromArgb(0, 112, 192),
                .Font = New Font("Segoe UI", 7.5F, FontStyle.Bold),
                .Cursor = Cursors.Hand
            }
            AddHandler lbEdit.Click,
                Sub(sender, e)
                    ' The entry is read again by ID so the dialog sees stored values; on save the
                    ' timeline reloads, which removes this Edit label along with every other row
                    ' control.
                    EditFollowUpTimelineEntry(paynAdjId, idClaim, parent, lbHistorySummary, lbTimelineInsight)
                End Sub
            parent.Controls.Add(lbEdit)

            Dim lbDel As New Label With {
                .AutoSize = False,
                .Bounds = New Rectangle(parent.Width - 62, y + 28, 44, 18),
                .Text = "Delete",
                .TextAlign = ContentAlignment.MiddleCenter,
                .BackColor = parent.BackColor,
                .ForeColor = Color.FromArgb(220, 38, 38),
                .Font = New Font("Segoe UI", 7.5F, FontStyle.Bold),
                .Cursor = Cursors.Hand
            }
            AddHandler lbDel.Click,
                Sub(sender, e)
                    ' Unlike Edit, Delete triggers the reload directly in this handler. The reload
                    ' clears the panel, including this label, and rebuilds the rows and summary
                    ' from the database.
                    DeleteFollowUpTimelineEntry(paynAdjId, idClaim, parent, lbHistorySummary, lbTimelineInsight)
                    LoadFollowUpClaimTimeline(parent, idClaim, lbHistorySummary, lbTimelineInsight)
                End Sub
            parent.Controls.Add(lbDel)
        End If

        ' Only the third row carries the yellow "System insight" strip under its text. Its width
        ' is capped at 468 pixels and otherwise stays 72 pixels inside the panel.
        If rowIndex = 2 Then
            Dim lbInsight = CreateActionStripButton("System insight: " & eventText & If(eventDate.Trim().Length > 0, " on " & eventDate, "") & ".", 38, y + 48, Math.Min(468, parent.Width - 72), 28, Color.FromArgb(255, 251, 235), Color.FromArgb(148, 120, 50), Color.FromArgb(253, 230, 138), False)
            lbInsight.TextAlign = ContentAlignment.MiddleLeft
            lbInsight.Padding = New Padding(10, 0, 0, 0)
            lbInsight.Font = New Font("Segoe UI", 8, FontStyle.Italic)
            parent.Controls.Add(lbInsight)
        End If

        If rowIndex < 3 Then
            Dim separator As New Label With {.Bounds = New Rectangle(38, y + rowHeight - 2, parent.Width - 76, 1), .BackColor = Color.FromArgb(238, 242, 247)}
            parent.Controls.Add(separator)
        End If
    End Sub

    Private Function GetFollowUpTimelineDotColor(displayType As String, rowIndex As Integer) As Color
        Select Case displayType
            Case "Payment" : Return Color.FromArgb(34, 197, 94)
            ' A Billed event gets the blue dot only when it is the newest row. Older Billed rows,
            ' and every type other than Payment, get grey dots.
            Case "Billed" : Return If(rowIndex = 0, Color.FromArgb(0, 112, 192), Color.FromArgb(203, 213, 225))
            Case Else : Return Color.FromArgb(226, 232, 240)
        End Select
    End Function

    Private Sub AddFollowUpTimelineSmallBadge(parent As Control, text As String, x As Integer, y As Integer, w As Integer)
        Dim lbHolder As New Panel With {
            .Bounds = New Rectangle(x, y, w, 18),
            .BackColor = GetFollowUpTimelineBadgeBackColor(text)
        }
        ' The rounded region is applied once now and again on any later resize, so the pill keeps
        ' its shape if its bounds change.
        AddHandler lbHolder.Resize, Sub(sender, e) SetRoundedRegion(DirectCast(sender, Control), 5)
        parent.Controls.Add(lbHolder)
        SetRoundedRegion(lbHolder, 5)

        ' The text label is inset 6 pixels on each side of the pill and copies the pill's
        ' background so the rounded corners are the only visible edge.
        Dim lbText As New Label With {
            .AutoSize = False,
            .Bounds = New Rectangle(6, 0, w - 12, 18),
            .Text = text,
            .BackColor = lbHolder.BackColor,
            .ForeColor = GetFollowUpTimelineBadgeForeColor(text),
            .Font = New Font("Segoe UI", 7, FontStyle.Regular),
            .TextAlign = ContentAlignment.MiddleCenter
        }
        lbHolder.Controls.Add(lbText)
    End Sub

    Private Function GetFollowUpTimelineBadgeText(eventText As String, displayType As String) As String
        ' Secondary is checked before Primary, so text mentioning both gets a Secondary badge. A
        ' Primary payment is labelled "Paid", not "Primary".
        If eventText.IndexOf("Secondary", StringComparison.OrdinalIgnoreCase) >= 0 Then Return "Secondary"
        If eventText.IndexOf("Primary", StringComparison.OrdinalIgnoreCase) >= 0 Then Return If(displayType = "Payment", "Paid", "Primary")
        If displayType = "Payment" Then Return "Paid"
        If displayType = "System" Then Return "System"
        ' An empty result means no badge; AddFollowUpTimelineRow skips the badge when the trimmed
        ' text is empty.
        Return ""
    End Function

    Private Function GetFollowUpTimelineBadgeBackColor(badgeText As String) As Color
        ' Colours are keyed on the badge text, not the event type, so "System" and any other text
        ' fall to the neutral grey pill.
        Select Case badgeText
            Case "Paid" : Return Color.FromArgb(220, 252, 231)
            Case "Primary", "Secondary" : Return Color.FromArgb(239, 247, 255)
            Case Else : Return Color.FromArgb(241, 245, 249)
        End Select
    End Function

    Private Function GetFollowUpTimelineBadgeForeColor(badgeText As String) As Color
        Select Case badgeText
            Case "Paid" : Return Color.FromArgb(22, 163, 74)
            Case "Primary", "Secondary" : Return Color.FromArgb(0, 112, 192)
            Case Else : Return Color.FromArgb(148, 163, 184)
        End Select
    End Function

    ''' <summary>
    ''' Builds the display subtext for a timeline row.
    ''' For follow-up notes, appends a concise summary of the reference number,
    ''' result and quick note to the date.
    ''' </summary>
    Private Function GetFollowUpTimelineSubText(row As DataRowView, displayDate As String, displayType As String) As String
        ' Only Note rows with a non-null NOTE column are summarised. Every other row shows just
        ' its date.
        If row Is Nothing OrElse displayType <> "Note" OrElse Not row.Row.Table.Columns.Contains("NOTE") _
           OrElse IsDBNull(row("NOTE")) Then
            Return displayDate
        End If

        Dim noteText = row("NOTE").ToString().Trim()
        ' Notes not starting with "F/U:" or "Follow-up" (case-insensitive) are treated as ordinary
        ' notes and also show only the date.
        If Not noteText.StartsWith("F/U:", StringComparison.OrdinalIgnoreCase) AndAlso
           Not noteText.StartsWith("Follow-up", StringComparison.OrdinalIgnoreCase) Then
            Return displayDate
        End If

        Dim refText = GetFollowUpNotePart(noteText, "Ref#", ",")
        Dim resultText = GetFollowUpNoteResult(noteText)
        Dim quickNote = GetFollowUpNotePart(noteText, "Quick Note:", ", Next F/U:")
        ' The quick note is first read up to ", Next F/U:". If that yields nothing, the read is
        ' retried with an empty end marker, for notes where the quick note is the last part.
        If quickNote.Length = 0 Then quickNote = GetFollowUpNotePart(noteText, "Quick Note:", "")

        Dim compact = ""
        ' Parts equal to "None" in any case are left out. For example, a note with Ref# 123,
        ' result Denied and quick note None becomes the date, two spaces, then "Ref# 123  Action:
        ' Denied".
        If refText.Length > 0 AndAlso String.Compare(refText, "None", True) <> 0 Then
            compact &= "Ref# " & refText
        End If
        If resultText.Length > 0 Then
            If compact.Length > 0 Then compact &= "  "
            compact &= "Action: " & resultText
        End If
        If quickNote.Length > 0 AndAlso String.Compare(quickNote, "None", True) <> 0 Then
            If compact.Length > 0 Then compact &= "  "
            compact &= "Quick Note: " & quickNote
        End If

        If compact.Length = 0 Then Return displayDate
        Return displayDate & "  " & compact
    End Function

#End Region

End Class
