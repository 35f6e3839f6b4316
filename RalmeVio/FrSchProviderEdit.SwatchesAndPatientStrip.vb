' Adds the schedule editor's visual helpers, its color-swatch picker and its patient summary
' strip, plus a typed collection of provider days. BuildColorSwatches clears the old swatches,
' adds one through AddColorSwatch for each active slot type and then each enabled configured
' color, and finally marks the current choice with UpdateSwatchSelection. LayoutColorSwatches then
' places the buttons in rows of eight. Clicks go through SwatchButton_Click, which writes the id
' to CmColor and redraws the borders. The summary strip is created once by
' EnsurePatientSummaryStrip, positioned by LayoutPatientSummaryStrip and filled by
' RefreshPatientSummaryStrip, which reads form fields and database lookups and caches by patient
' id.
Imports System.Drawing.Drawing2D

Partial Public Class FrSchProviderEdit
    Inherits bsFormRf


    Private Sub PnBadge_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs)
        ' Draws a cosmetic pill-shaped rounded background on any panel.

        Dim oPanel As Panel = CType(sender, Panel)
        ' Anti-aliasing smooths the curved ends; without it the arcs show stair-stepped edges.
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        ' Using half the height as the radius makes each end a full semicircle, so the badge reads
        ' as a pill at any width that is at least its height.
        Dim nRadius As Integer = oPanel.Height \ 2
        ' One is taken off width and height so the right and bottom edges of the shape fall inside
        ' the panel's client area rather than one pixel past it.
        Dim oRect As New Rectangle(0, 0, oPanel.Width - 1, oPanel.Height - 1)

        Using oPath As New GraphicsPath()
            ' The arcs are added clockwise, starting at the top-left corner at 180 degrees. Each
            ' arc joins the previous one with a straight edge, and CloseFigure adds the final left
            ' edge.
            oPath.AddArc(oRect.X, oRect.Y, nRadius * 2, nRadius * 2, 180, 90)
            oPath.AddArc(oRect.Right - nRadius * 2, oRect.Y, nRadius * 2, nRadius * 2, 270, 90)
            oPath.AddArc(oRect.Right - nRadius * 2, oRect.Bottom - nRadius * 2, nRadius * 2, nRadius * 2, 0, 90)
            oPath.AddArc(oRect.X, oRect.Bottom - nRadius * 2, nRadius * 2, nRadius * 2, 90, 90)
            oPath.CloseFigure()
            ' The fill uses the panel's own BackColor, so changing that property recolors the
            ' badge.
            Using oBr As New SolidBrush(oPanel.BackColor)
                e.Graphics.FillPath(oBr, oPath)
            End Using
        End Using

    End Sub


    ''' <summary>
    ''' Gives segment-style buttons a flat look with a selected or unselected state. When selected,
    ''' the border takes the fill color so the button reads as one solid block. Every call builds a
    ''' new Font, so calling this on each state change allocates a font each time.
    ''' </summary>
    Private Sub StyleSegmentButton(ByVal bt As Button, ByVal isSelected As Boolean)
        If isSelected Then
            bt.BackColor = Color.FromArgb(28, 88, 166)
            bt.ForeColor = Color.White
            bt.FlatAppearance.BorderColor = Color.FromArgb(28, 88, 166)
        Else
            bt.BackColor = Color.FromArgb(230, 234, 240)
            bt.ForeColor = Color.FromArgb(60, 80, 110)
            bt.FlatAppearance.BorderColor = Color.FromArgb(200, 210, 225)
        End If
        bt.FlatStyle = FlatStyle.Flat
        bt.FlatAppearance.BorderSize = 1
        bt.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular)
        bt.Cursor = Cursors.Hand

    End Sub

    ''' <summary>
    ''' Switches the form back to existing-patient mode, lets SetControls update the layout for that
    ''' mode, and then puts the cursor in the patient account box.
    ''' </summary>
    Private Sub BtChangePatientBar_Click(sender As System.Object, e As System.EventArgs)
        Me.RbPatient.Checked = True
        Call SetControls()
        Me.TxPAN.Focus()

    End Sub

    Private Sub BtSegExisting_Click(sender As System.Object, e As System.EventArgs)
        ' The radio button is set only when it is not already checked, so repeated clicks leave
        ' its state alone.
        If Not Me.RbPatient.Checked Then Me.RbPatient.Checked = True
    End Sub

    Private Sub BtSegNew_Click(sender As System.Object, e As System.EventArgs)
        If Not Me.RbNewPatient.Checked Then Me.RbNewPatient.Checked = True
    End Sub

    ''' <summary>
    ''' The clicked visit-type caption becomes the note only when the notes box is blank or
    ''' whitespace. Text the user typed is never replaced.
    ''' </summary>
    Private Sub BtVisitType_Click(sender As System.Object, e As System.EventArgs)
        Dim oBt As Button = TryCast(sender, Button)
        If oBt IsNot Nothing AndAlso Me.TxNotes IsNot Nothing Then
            If Me.TxNotes.Text.Trim.Length = 0 Then Me.TxNotes.Text = oBt.Text
        End If
    End Sub

    Private Sub LbDateDisplay_Click(sender As System.Object, e As System.EventArgs)

        ' The flag is set before SetControls because SetControls reads it to expand the calendar,
        ' and the calendar must be shown before it can take focus.
        Me.CalendarExpanded = True
        Call SetControls()
        If Me.oCalendar IsNot Nothing Then Me.oCalendar.Focus()

    End Sub

    Private Sub LayoutColorSwatches()
        ' Lays the swatches out in a grid of eight per row, in the order they were added. Nothing
        ' happens when the panel or button list is missing or the list is empty.
        If Not Me.PnColorSwatches Is Nothing AndAlso Me._swatchButtons IsNot Nothing AndAlso Me._swatchButtons.Count > 0 Then
            Dim nButtonCount As Integer = Me._swatchButtons.Count
            Dim nGap As Integer = 4
            Dim nRows As Integer = CInt(Math.Ceiling(nButtonCount / 8.0))
            ' The row height shares the panel height after the gaps between rows, with a floor of
            ' 24. For example, 20 buttons give 3 rows; on a 100-pixel panel that is (100 - 8) / 3
            ' = 30.67, which rounds to 31.
            Dim nH As Integer = Math.Max(24, CInt((Me.PnColorSwatches.Height - (nGap * Math.Max(0, nRows - 1))) / Math.Max(1, nRows)))
            ' The width is the height plus 10, but never below 44. With a height of 31 that gives
            ' max(41, 44) = 44.
            Dim nW As Integer = Math.Max(nH + 10, 44)
            For nIndex As Integer = 0 To nButtonCount - 1
                ' Index 9 lands in column 1 of row 1, at x = 1 * (44 + 4) = 48.
                Dim nCol As Integer = nIndex Mod 8
                Dim nRow As Integer = nIndex \ 8
                Dim oBt As Button = Me._swatchButtons(nIndex)
                oBt.Location = New Point(nCol * (nW + nGap), nRow * (nH + nGap))
                oBt.Size = New Size(nW, nH)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole swatch set. Slot-type swatches come first and configured colors follow,
    ''' and that order sets their grid positions. AddColorSwatch sets no Location, so
    ''' LayoutColorSwatches must run afterwards to place the buttons.
    ''' </summary>
    Private Sub BuildColorSwatches()

        If Not Me.PnColorSwatches Is Nothing Then
            ' Old buttons are removed from the panel and disposed before the list is cleared, so a
            ' rebuild leaves no stale controls or handles behind.
            For Each oOldBt As Button In Me._swatchButtons
                Me.PnColorSwatches.Controls.Remove(oOldBt)
                oOldBt.Dispose()
            Next
            Me._swatchButtons.Clear()
            ' The tooltip is created once and attached to the form's components container, then
            ' reused across rebuilds.
            If Me._colorSwatchToolTip Is Nothing Then Me._colorSwatchToolTip = New ToolTip(Me.components)
            Dim aSlotTypes As ArrayList = Main.SH.GetActiveSlotTypes()
            For Each oSlotType As Schedules.SlotTypeInfo In aSlotTypes
                Call AddColorSwatch(oSlotType.Id, oSlotType.Name, Color.FromArgb(oSlotType.ColorArgb))
            Next
            ' The fourteen configured colors and their enable flags are copied into parallel
            ' arrays, so one loop can walk them by index.
            Dim oColors(13) As arColors.drColor
            Dim nUseColors(13) As Boolean
            oColors(0) = Main.SH.Color1
            oColors(1) = Main.SH.Color2
            oColors(2) = Main.SH.Color3
            oColors(3) = Main.SH.Color4
            oColors(4) = Main.SH.Color5
            oColors(5) = Main.SH.Color6
            oColors(6) = Main.SH.Color7
            oColors(7) = Main.SH.Color8
            oColors(8) = Main.SH.Color9
            oColors(9) = Main.SH.Color10
            oColors(10) = Main.SH.Color11
            oColors(11) = Main.SH.Color12
            oColors(12) = Main.SH.Color13
            oColors(13) = Main.SH.Color14

            nUseColors(0) = Main.SH.IsChColor1
            nUseColors(1) = Main.SH.IsChColor2
            nUseColors(2) = Main.SH.IsChColor3
            nUseColors(3) = Main.SH.IsChColor4
            nUseColors(4) = Main.SH.IsChColor5
            nUseColors(5) = Main.SH.IsChColor6
            nUseColors(6) = Main.SH.IsChColor7
            nUseColors(7) = Main.SH.IsChColor8
            nUseColors(8) = Main.SH.IsChColor9
            nUseColors(9) = Main.SH.IsChColor10
            nUseColors(10) = Main.SH.IsChColor11
            nUseColors(11) = Main.SH.IsChColor12
            nUseColors(12) = Main.SH.IsChColor13
            nUseColors(13) = Main.SH.IsChColor14

            For nIndex As Integer = 0 To oColors.Length - 1
                ' A configured color becomes a swatch only when its flag is set and its object
                ' exists. AddColorSwatch also drops it if its display name is blank.
                If nUseColors(nIndex) AndAlso Not oColors(nIndex) Is Nothing Then
                    Call AddColorSwatch(oColors(nIndex).Id, Me.GetColorLabelDisplayName(oColors(nIndex)), oColors(nIndex).Color)
                End If
            Next

            Call Me.UpdateSwatchSelection()
        End If

    End Sub

    ''' <summary>
    ''' Creates a clickable swatch button for the color picker panel and adds it to PnColorSwatches.
    ''' </summary>
    Private Sub AddColorSwatch(ByVal colorId As Integer, ByVal sName As String, ByVal oColor As System.Drawing.Color)
        ' A blank or whitespace-only name adds no button at all, so entries without a usable name
        ' never appear in the picker.
        sName = sName.Trim()
        If sName = "" Then Exit Sub

        Dim oBt As New Button()
        oBt.FlatStyle = FlatStyle.Flat
        oBt.FlatAppearance.BorderSize = 0
        oBt.BackColor = oColor
        oBt.Size = New Size(44, 34)
        oBt.Margin = New Padding(0)
        oBt.Padding = New Padding(0)
        oBt.Cursor = Cursors.Hand
        ' The color id is kept in Tag. SwatchButton_Click and UpdateSwatchSelection read it back
        ' with CInt.
        oBt.Tag = colorId
        oBt.TabStop = False
        oBt.Text = Me.GetColorAbbreviation(sName)
        oBt.Font = New Font("Microsoft Sans Serif", 7.0!, FontStyle.Bold)
        ' The caption color is picked from the fill's brightness so the abbreviation stays
        ' readable on both dark and light swatches.
        oBt.ForeColor = Me.GetColorTextColor(oBt.BackColor)
        oBt.TextAlign = ContentAlignment.MiddleCenter
        Me._colorSwatchToolTip.SetToolTip(oBt, sName)
        AddHandler oBt.Click, AddressOf Me.SwatchButton_Click
        Me._swatchButtons.Add(oBt)
        Me.PnColorSwatches.Controls.Add(oBt)

    End Sub

    Private Function GetColorLabelDisplayName(ByVal dc As arColors.drColor) As String

        ' A label that is not blank wins over the color's name. A missing color yields an empty
        ' string, which AddColorSwatch then skips.
        If dc Is Nothing Then Return ""
        If dc.Label.Trim() <> "" Then Return dc.Label.Trim()
        Return dc.ColorName.Trim()

    End Function

    ''' <summary>
    ''' Builds a caption of at most two capitals. A single word keeps its first two letters, so
    ''' "Office" gives "OF". Several words give the first letter of the first two words, splitting
    ''' on space, hyphen, underscore or slash, so "Follow Up" gives "FU". "Surgery" is a fixed
    ''' exception that gives "S". A name made only of separators has no parts and falls back to "C".
    ''' </summary>
    Private Function GetColorAbbreviation(ByVal sName As String) As String

        sName = sName.Trim()
        If sName.ToUpper() = "SURGERY" Then Return "S"
        Dim aParts As String() = sName.Split(New Char() {" "c, "-"c, "_"c, "/"c}, StringSplitOptions.RemoveEmptyEntries)
        Dim sAbbr As String = ""
        If aParts.Length = 1 Then
            sAbbr = aParts(0)
            If sAbbr.Length > 2 Then sAbbr = sAbbr.Substring(0, 2)
        Else
            For Each sPart As String In aParts
                If sPart.Length > 0 Then sAbbr += sPart.Substring(0, 1)
                If sAbbr.Length >= 2 Then Exit For
            Next
        End If
        If sAbbr = "" Then sAbbr = "C"
        Return sAbbr.ToUpper()

    End Function

    Private Function GetColorTextColor(ByVal oColor As System.Drawing.Color) As System.Drawing.Color

        ' This is a weighted brightness on a 0–255 scale. For (28, 88, 166), the sum 8372 + 51656
        ' + 18924 = 78952 is divided by 1000 to give 79. That is under 145, so the text is white.
        Dim nLum As Integer = CInt(((oColor.R * 299) + (oColor.G * 587) + (oColor.B * 114)) / 1000.0)
        If nLum < 145 Then Return Color.White
        Return Color.Black

    End Function

    Private Sub SwatchButton_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim oBt As Button = TryCast(sender, Button)
        If oBt Is Nothing Then Exit Sub
        ' Storing the id in a field makes the clicked swatch take priority over the cell's color
        ' in UpdateSwatchSelection. The id is also pushed into CmColor so the combo stays in step
        ' with the picker.
        Dim nColorId As Integer = CInt(oBt.Tag)
        Me._selectedSwatchColorId = nColorId
        Me.CmColor.Value = nColorId
        Me.UpdateSwatchSelection()

    End Sub

    Private Sub UpdateSwatchSelection()

        If Me._swatchButtons Is Nothing Then Exit Sub
        ' The chosen id comes from a clicked swatch first, then from the cell's color, then from
        ' CmColor. If reading CmColor throws, the id stays 0, and only a swatch tagged 0 would be
        ' highlighted.
        Dim nSelectedColorId As Integer = 0
        If Me._selectedSwatchColorId > 0 Then
            nSelectedColorId = Me._selectedSwatchColorId
        ElseIf Not Me.Cell Is Nothing AndAlso Me.Cell.IdColor > 0 Then
            nSelectedColorId = Me.Cell.IdColor
        Else
            Try
                nSelectedColorId = Me.CmColor.Value
            Catch
            End Try
        End If

        For Each oBt As Button In Me._swatchButtons
            ' Every swatch whose tag matches is highlighted. If a slot type and a configured color
            ' share an id, both get the thick border.
            If CInt(oBt.Tag) = nSelectedColorId Then
                oBt.FlatAppearance.BorderColor = Color.FromArgb(20, 20, 20)
                oBt.FlatAppearance.BorderSize = 3
            Else
                oBt.FlatAppearance.BorderColor = Color.FromArgb(160, 160, 160)
                oBt.FlatAppearance.BorderSize = 1
            End If
        Next

    End Sub

    Private Sub LayoutVisitTypeButtons(ByVal nFW As Integer)
        If Not Me.PnVisitTypeRow Is Nothing Then
            Dim aVBts() As Button = {Me.BtTypeOffice, Me.BtTypeFollowUp, Me.BtTypeNewAppt, Me.BtTypeProcedure}
            Dim nVCount As Integer = aVBts.Length
            Dim nVGap As Integer = 4
            ' Four buttons share the given width after three gaps of 4, using integer division.
            ' For example, a width of 400 gives (400 - 12) \ 4 = 97, and the remainder is left
            ' unused at the right.
            Dim nVBtnW As Integer = (nFW - (nVGap * (nVCount - 1))) \ nVCount
            Dim nVBtnH As Integer = Me.PnVisitTypeRow.Height
            Dim nVX As Integer = 0
            For Each oVBt As Button In aVBts
                oVBt.Location = New Point(nVX, 0)
                oVBt.Size = New Size(nVBtnW, nVBtnH)
                nVX += nVBtnW + nVGap
            Next
        End If
    End Sub

    Private Sub PnSeeNotesBadge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opens the patient editor in edit mode only when a patient is loaded. The Load handler
        ' switches it to its third tab, and any error there is swallowed so the form still opens.
        If Me.IdPatient > 0 Then
            Dim he As FrPatientEdit = New FrPatientEdit(Main.C_EDIT, Me.IdPatient)
            AddHandler he.Load, Sub()
                                    Try
                                        he.TabControl1.SelectedTab = he.TabPage3
                                    Catch
                                    End Try
                                End Sub
            Main.RF.Run(he)
            he = Nothing
        End If
    End Sub

    Private Sub BtOpenMeetingLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOpenMeetingLink.Click
        If Not Me.TxMeetingLink Is Nothing Then
            Dim sUrl As String = Me.TxMeetingLink.Text.Trim()
            If sUrl.Length > 0 Then
                Try
                    ' The box text goes to the browser unchanged, and any failure shows the message instead.
                    Diagnostics.Process.Start("IExplore.exe", sUrl)
                Catch
                    MsgBox("Could not open meeting link.", Main.CStl(MsgBoxStyle.Exclamation), "Telehealth")
                End Try
            End If
        End If
    End Sub

    Private Sub LbChangePatientLink_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.RbPatient.Checked = True
        Me.TxPAN.Focus()
    End Sub

    Private Sub EnsurePatientSummaryStrip()
        ' Creates the summary panel and its child labels on first call.
        If Not _pnPatSum Is Nothing Then Exit Sub
        Dim clrBg As System.Drawing.Color = System.Drawing.Color.FromArgb(249, 251, 253)
        Dim clrBdr As System.Drawing.Color = System.Drawing.Color.FromArgb(215, 225, 237)
        Dim fn As New System.Drawing.Font("Segoe UI", 7.75!, System.Drawing.FontStyle.Regular)
        Dim fnB As New System.Drawing.Font("Segoe UI", 7.75!, System.Drawing.FontStyle.Bold)
        _pnPatSum = New System.Windows.Forms.Panel()
        _pnPatSum.BackColor = clrBg
        _pnPatSum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ' The strip starts hidden. Only RefreshPatientSummaryStrip shows it, and only after it has
        ' filled the labels.
        _pnPatSum.Visible = False
        ' The strip lives on TabPage1, and its position there comes only from
        ' LayoutPatientSummaryStrip.
        Me.TabPage1.Controls.Add(_pnPatSum)
        _lbSumLine1 = New System.Windows.Forms.Label() : _lbSumLine1.AutoSize = False : _lbSumLine1.AutoEllipsis = True : _lbSumLine1.Font = fn : _lbSumLine1.ForeColor = System.Drawing.Color.FromArgb(35, 50, 70) : _lbSumLine1.BackColor = System.Drawing.Color.Transparent : _pnPatSum.Controls.Add(_lbSumLine1)
        _lbSumLine2 = New System.Windows.Forms.Label() : _lbSumLine2.AutoSize = False : _lbSumLine2.AutoEllipsis = True : _lbSumLine2.Font = fn : _lbSumLine2.ForeColor = System.Drawing.Color.FromArgb(60, 75, 95) : _lbSumLine2.BackColor = System.Drawing.Color.Transparent : _pnPatSum.Controls.Add(_lbSumLine2)
        _pnSumDivLine = New System.Windows.Forms.Panel() : _pnSumDivLine.BackColor = clrBdr : _pnSumDivLine.Height = 1 : _pnPatSum.Controls.Add(_pnSumDivLine)
        _lbSumLine3L = New System.Windows.Forms.Label() : _lbSumLine3L.AutoSize = False : _lbSumLine3L.AutoEllipsis = True : _lbSumLine3L.Font = fn : _lbSumLine3L.ForeColor = System.Drawing.Color.FromArgb(35, 50, 70) : _lbSumLine3L.BackColor = System.Drawing.Color.Transparent : _pnPatSum.Controls.Add(_lbSumLine3L)
        _lbSumLine3R = New System.Windows.Forms.Label() : _lbSumLine3R.AutoSize = False : _lbSumLine3R.AutoEllipsis = True : _lbSumLine3R.Font = fn : _lbSumLine3R.ForeColor = System.Drawing.Color.FromArgb(35, 50, 70) : _lbSumLine3R.BackColor = System.Drawing.Color.Transparent : _pnPatSum.Controls.Add(_lbSumLine3R)
        ' The authorization label has no fixed fore color because RefreshPatientSummaryStrip sets
        ' one to match the visits left.
        _lbSumAuth = New System.Windows.Forms.Label() : _lbSumAuth.AutoSize = False : _lbSumAuth.AutoEllipsis = True : _lbSumAuth.Font = fnB : _lbSumAuth.BackColor = System.Drawing.Color.Transparent : _pnPatSum.Controls.Add(_lbSumAuth)
        _lbSumBalance = New System.Windows.Forms.Label() : _lbSumBalance.AutoSize = False : _lbSumBalance.AutoEllipsis = True : _lbSumBalance.Font = fn : _lbSumBalance.ForeColor = System.Drawing.Color.FromArgb(35, 50, 70) : _lbSumBalance.BackColor = System.Drawing.Color.Transparent : _pnPatSum.Controls.Add(_lbSumBalance)
    End Sub

    Private Sub LayoutPatientSummaryStrip(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer)
        ' Places and sizes all strip children given the strip's top-left corner and total width.
        Call EnsurePatientSummaryStrip()
        If _pnPatSum Is Nothing Then Exit Sub
        ' Each line is the measured height of "Ag" in the strip font plus 3, so the rows scale
        ' with the font.
        Dim nLH As Integer = System.Windows.Forms.TextRenderer.MeasureText("Ag", _lbSumLine1.Font).Height + 3
        Dim nPad As Integer = 6
        ' There are two columns for the third and fourth rows, split by an 8-pixel gap. For
        ' example, w = 300 gives (300 - 12 - 8) \ 2 = 140 for each column.
        Dim nColW As Integer = (w - nPad * 2 - 8) \ 2
        ' The total height must match the nY steps below: padding, two lines with gaps of 2 and 4,
        ' the 1-pixel divider plus 4, two more lines with a gap of 2, then padding. With nLH = 16
        ' this is 89.
        Dim nTotalH As Integer = nPad + nLH + 2 + nLH + 4 + 1 + 4 + nLH + 2 + nLH + nPad
        _pnPatSum.Location = New System.Drawing.Point(x, y)
        _pnPatSum.Size = New System.Drawing.Size(w, nTotalH)
        Dim nY As Integer = nPad
        _lbSumLine1.Location = New System.Drawing.Point(nPad, nY) : _lbSumLine1.Size = New System.Drawing.Size(w - nPad * 2, nLH) : nY += nLH + 2
        _lbSumLine2.Location = New System.Drawing.Point(nPad, nY) : _lbSumLine2.Size = New System.Drawing.Size(w - nPad * 2, nLH) : nY += nLH + 4
        _pnSumDivLine.Location = New System.Drawing.Point(nPad, nY) : _pnSumDivLine.Size = New System.Drawing.Size(w - nPad * 2, 1) : nY += 5
        _lbSumLine3L.Location = New System.Drawing.Point(nPad, nY) : _lbSumLine3L.Size = New System.Drawing.Size(nColW, nLH)
        _lbSumLine3R.Location = New System.Drawing.Point(nPad + nColW + 8, nY) : _lbSumLine3R.Size = New System.Drawing.Size(nColW, nLH) : nY += nLH + 2
        _lbSumAuth.Location = New System.Drawing.Point(nPad, nY) : _lbSumAuth.Size = New System.Drawing.Size(nColW, nLH)
        _lbSumBalance.Location = New System.Drawing.Point(nPad + nColW + 8, nY) : _lbSumBalance.Size = New System.Drawing.Size(nColW, nLH)
    End Sub

    Friend Sub RefreshPatientSummaryStrip()
        Call EnsurePatientSummaryStrip()
        If _pnPatSum Is Nothing Then Exit Sub
        ' A patient is shown only when one is loaded and existing-patient mode is on. Hiding
        ' resets the cache id to -1, so the next showing queries everything again.
        If Me.IdPatient < 1 OrElse Not Me.RbPatient.Checked Then
            _pnPatSum.Visible = False
            _lastSumPatId = -1
            Exit Sub
        End If
        ' When the same patient is already displayed, the database lookups are skipped. A change
        ' to that patient's data is not picked up until the strip has been hidden or the patient
        ' changes.
        If Me.IdPatient = _lastSumPatId AndAlso _pnPatSum.Visible Then Exit Sub
        _lastSumPatId = Me.IdPatient
        Try
            ' Line 1: DOB & Age | Phone | Cell
            Dim dt As Date = If(Me.TxDOB.Value <> #12/30/1899#, Me.TxDOB.Value, Nothing)
            Dim sDOB As String
            ' When the DOB box holds the fixed date compared above, dt keeps Date's default value
            ' and a dash is shown instead of date and age.
            If dt <> Nothing Then
                ' Age is whole days divided by 365.25, rounded down. For example, 7305 days gives
                ' exactly 20.
                Dim nYears As Integer = CInt(Math.Floor(DateTime.Today.Subtract(dt).TotalDays / 365.25))
                sDOB = dt.ToString("MM/dd/yyyy") & "  (" & nYears.ToString() & " yrs)"
            Else
                sDOB = "—"
            End If
            Dim sPhone As String = Me.GetCleanSchedulePhone(Me.TxPatPhone.Value)
            Dim sCell As String = Me.GetPatientCellPhoneText()
            If sPhone.Length = 0 Then sPhone = "—"
            ' The Cell part is left out entirely when no mobile number is found, but a missing
            ' main phone still shows a dash.
            If sCell.Length > 0 Then
                _lbSumLine1.Text = "DOB: " & sDOB & "     Phone: " & sPhone & "     Cell: " & sCell
            Else
                _lbSumLine1.Text = "DOB: " & sDOB & "     Phone: " & sPhone
            End If
            ' Line 2: Address
            Dim sAddr As String = "—"
            Try
                ' Each section has its own Try, so a failed lookup leaves only that section as a
                ' dash, and the rest of the strip still fills.
                Dim dv As DataView = Main.DM.GetData("SELECT ADDRESS1, CITY, IDSTATE, ZIPCODE FROM PATIENT2 WHERE ID=" & Me.IdPatient.ToString() & " LIMIT 1")
                If Not dv Is Nothing AndAlso dv.Count > 0 Then
                    Dim sAd1 As String = dv(0)("ADDRESS1").ToString().Trim()
                    Dim sCity As String = dv(0)("CITY").ToString().Trim()
                    Dim sZip As String = dv(0)("ZIPCODE").ToString().Trim()
                    Dim nStateId As Integer = 0
                    Try : nStateId = CInt(dv(0)("IDSTATE")) : Catch : End Try
                    Dim sStateCode As String = ""
                    If nStateId > 0 Then sStateCode = Main.DM.GetDataFieldString("SELECT CODE FROM STATES WHERE ID=" & nStateId.ToString() & " LIMIT 1").Trim()
                    Dim aAddr As New System.Collections.Generic.List(Of String)
                    If sAd1.Length > 0 Then aAddr.Add(sAd1)
                    ' This gives "City, CODE" when a state code was found. Otherwise it is just
                    ' the city, and an empty result is dropped.
                    Dim sCityState As String = (sCity & If(sStateCode.Length > 0, ", " & sStateCode, "")).Trim()
                    If sCityState.Length > 0 Then aAddr.Add(sCityState)
                    If sZip.Length > 0 Then aAddr.Add(sZip)
                    ' The street, city/state and zip that are present are joined with two spaces.
                    ' With none of them present, the dash stays.
                    If aAddr.Count > 0 Then sAddr = String.Join("  ", aAddr.ToArray())
                End If
            Catch : End Try
            _lbSumLine2.Text = sAddr
            ' Line 3L: Primary insurance
            Dim sIns As String = "—"
            Try
                ' This takes the active detail whose trimmed, upper-cased type is PRIMARY,
                ' choosing the lowest detail id when there are several.
                sIns = Main.DM.GetDataFieldString("SELECT I.NAME FROM INSUR I INNER JOIN INSURDETAILS IDET ON IDET.IDINSUR = I.ID" & " WHERE IDET.IDPATIENT=" & Me.IdPatient.ToString() & " AND UPPER(TRIM(IDET.INSTYPE))='PRIMARY' AND IDET.ISACTIVE=1 ORDER BY IDET.ID LIMIT 1").Trim()
                If sIns.Length = 0 Then sIns = "—"
            Catch : End Try
            _lbSumLine3L.Text = "Ins: " & sIns
            ' Line 3R: Copay
            Dim sCopay As String = Me.TxPatCoPay.Text.Trim()
            ' An empty copay, or one reading "0" or "0.00", shows a dash. Any other text is shown
            ' unchanged after "$ ".
            If sCopay.Length = 0 OrElse sCopay = "0" OrElse sCopay = "0.00" Then
                sCopay = "—"
            Else
                sCopay = "$ " & sCopay
            End If
            _lbSumLine3R.Text = "Copay: " & sCopay
            ' Auth (most recent active record)
            Dim sAuthText As String = "—"
            Dim oAuthColor As System.Drawing.Color = System.Drawing.Color.FromArgb(75, 90, 115)
            Try
                ' Only the five newest authorizations are read. The first one that has no expiry
                ' or has not yet expired is used, and if all five have expired the dash stays.
                Dim dvA As DataView = Main.DM.GetData("SELECT MAXVISITS, VISITED, MAXDATE FROM PRIORAUT WHERE IDPATIENT=" & Me.IdPatient.ToString() & " ORDER BY ID DESC LIMIT 5")
                If Not dvA Is Nothing Then
                    For Each drA As DataRowView In dvA
                        Dim dMaxD As Date = Nothing
                        Try : dMaxD = CDate(drA("MAXDATE")) : Catch : End Try
                        ' A record that expires today still counts. Only dates strictly before
                        ' today are skipped.
                        If dMaxD <> Nothing AndAlso dMaxD < Date.Today Then Continue For
                        Dim nMaxV As Integer = 0 : Try : nMaxV = CInt(drA("MAXVISITS")) : Catch : End Try
                        Dim nVis As Integer = 0 : Try : nVis = CInt(drA("VISITED")) : Catch : End Try
                        Dim nLeft As Integer = nMaxV - nVis
                        Dim aAuth As New System.Collections.Generic.List(Of String)
                        If nMaxV > 0 Then
                            aAuth.Add(If(nLeft = 1, "1 visit left", nLeft.ToString() & " visits left"))
                            ' The color follows the visits left. One or fewer gives red, two to
                            ' four gives amber and more gives green. For example, a limit of 12
                            ' with 9 used leaves 3, which is amber. With no visit limit, the
                            ' default slate color stays.
                            Select Case True
                                Case nLeft <= 1 : oAuthColor = System.Drawing.Color.FromArgb(195, 30, 30)
                                Case nLeft <= 4 : oAuthColor = System.Drawing.Color.FromArgb(155, 90, 0)
                                Case Else : oAuthColor = System.Drawing.Color.FromArgb(0, 120, 60)
                            End Select
                        End If
                        If dMaxD <> Nothing Then aAuth.Add("exp " & dMaxD.ToString("MM/dd/yyyy"))
                        If aAuth.Count > 0 Then sAuthText = "Auth: " & String.Join(", ", aAuth.ToArray())
                        Exit For
                    Next
                End If
            Catch : End Try
            _lbSumAuth.Text = sAuthText : _lbSumAuth.ForeColor = oAuthColor
            ' Balance
            Dim sBal As String = Me.TxBalance.Text.Trim()
            If sBal.Length = 0 Then sBal = "—"
            _lbSumBalance.Text = "Bal: " & sBal
            ' The strip is shown only after every label has been set. An error outside the inner
            ' Try blocks hides it instead.
            _pnPatSum.Visible = True
        Catch
            _pnPatSum.Visible = False
        End Try
    End Sub

    Private Function GetPatientCellPhoneText() As String

        ' Reads the contact phone from the patient's stored row. With no patient, no row or any
        ' error, it returns an empty string.
        If Me.IdPatient < 1 Then Return ""


        Try
            Dim drPatient As DataRow = Main.DM.Patient.GetRowById2(Me.IdPatient)
            If drPatient IsNot Nothing Then Return Me.GetCleanSchedulePhone(CStr(drPatient("CONPHONE")))
        Catch
        End Try

        Return ""

    End Function

    Private Function GetCleanSchedulePhone(ByVal sPhone As String) As String

        sPhone = sPhone.Trim()
        If sPhone = "" Then Return ""
        ' These two texts are the masked phone box with no digits entered. They are treated as
        ' empty, so the callers show a dash or leave the cell part out.
        If sPhone = "(   )    -" Then Return ""
        If sPhone = "(   )    -     ext" Then Return ""
        Return sPhone

    End Function

    ' Summary strip controls (created lazily on first use)



End Class


''' <summary>
''' A typed list of provider days that also records which day holds the most entries.
''' </summary>
Public Class arSchProvDays
    Inherits CollectionBase

    Public LongDayIndex As Integer
    Public LongDayLen As Integer

    Public Sub New()
        ' Minus one means no day has been added yet. Because any count of 0 or more beats -1, the
        ' first AddDay always records its day.
        Me.LongDayIndex = -1
        Me.LongDayLen = -1
    End Sub

    Public Sub AddDay(ByVal oDay As SchProvDay)

        Me.List.Add(New drSchProvDay(oDay))
        ' The longest day is tracked only here, and ties keep the earlier index because the test
        ' is strictly less-than. For example, counts 3, 5, 5 give a length of 5 at index 1. The
        ' passed day must not be Nothing, since its Count is read.
        If Me.LongDayLen < Me.ItemLast.Day.Count Then
            Me.LongDayLen = Me.ItemLast.Day.Count
            Me.LongDayIndex = Me.Count - 1
        End If

    End Sub

    Default Public Property Item(ByVal Index As Integer) As drSchProvDay
        Get
            Return CType(Me.List.Item(Index), drSchProvDay)
        End Get
        Set(ByVal Value As drSchProvDay)
            Me.List.Item(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing on an empty list instead of throwing.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drSchProvDay
        Get
            If Me.List.Count > 0 Then
                Return CType(Me.List.Item(Me.List.Count - 1), drSchProvDay)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' A wrapper that holds one provider day as an entry in the typed list.
    ''' </summary>
    Public Class drSchProvDay

        Public Day As SchProvDay

        Public Sub New(ByVal oDay As SchProvDay)
            Me.Day = oDay
        End Sub

    End Class

End Class
