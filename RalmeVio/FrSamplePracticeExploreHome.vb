' Shows a borderless, full-client overview of where the Sample Practice's features live.
' FrSamplePracticeExploreHome only hosts a UcSamplePracticeExploreMap docked to fill it, and that
' control paints everything itself. On every paint, DrawMap derives a scale from the screen DPI,
' picks a normal or compact set of metrics, and chooses one to three card columns. It then shrinks
' card rows to fit the height and hands rectangles to DrawHeader, DrawSection (one call per entry
' in Sections, in array order) and DrawBottomStrip. ScaleInt and RoundedRect are the shared
' helpers.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

''' <summary>
''' A bare host form with no border, caption buttons, icon, title or taskbar entry.
''' </summary>
Friend Class FrSamplePracticeExploreHome
    Inherits Form

    Private Map As UcSamplePracticeExploreMap

    Friend Sub New()
        ' SuspendLayout batches the property changes and the child add, so layout runs once when
        ' ResumeLayout is called.
        SuspendLayout()
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.FromArgb(238, 247, 253)
        ControlBox = False
        FormBorderStyle = FormBorderStyle.None
        MaximizeBox = False
        MinimizeBox = False
        ShowIcon = False
        ShowInTaskbar = False
        Text = ""
        WindowState = FormWindowState.Normal

        Map = New UcSamplePracticeExploreMap()
        Map.Dock = DockStyle.Fill
        Controls.Add(Map)
        ResumeLayout(False)
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        ' Forces the normal window state again once the form is first shown.
        WindowState = FormWindowState.Normal
    End Sub

End Class

''' <summary>
''' Owner-drawn control with no child controls; all content comes from DrawMap.
''' </summary>
Friend Class UcSamplePracticeExploreMap
    Inherits UserControl

    Private ReadOnly cBack As Color = Color.FromArgb(238, 247, 253)
    Private ReadOnly cCard As Color = Color.FromArgb(255, 255, 255)
    Private ReadOnly cText As Color = Color.FromArgb(31, 46, 66)
    Private ReadOnly cMuted As Color = Color.FromArgb(82, 99, 118)
    Private ReadOnly cStrip As Color = Color.FromArgb(244, 249, 252)

    Private ReadOnly Sections As MapSection()

    Friend Sub New()
        DoubleBuffered = True
        ' UserPaint, AllPaintingInWmPaint and double buffering make painting happen only in
        ' OnPaint, off screen, which avoids flicker on resize.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        UpdateStyles()
        BackColor = cBack
        Dock = DockStyle.Fill
        Margin = Padding.Empty
        Padding = Padding.Empty
        TabStop = False

        ' Array order sets grid position, filling left to right and then down. The icons are the
        ' last constructor argument and may be Nothing.
        Sections = {
            New MapSection("Set Up", {"Company/Biller", "Facilities", "Providers", "Insurance Companies", "Procedure Codes and Fees", "Referring Physicians"}, Color.FromArgb(0, 129, 148), Main.IC.TbDashBoard2),
            New MapSection("Patient Database", {"Patient Demographics", "Insurance Coverage", "Claims", "Patient Balances", "Notes and Documents", "Claim History"}, Color.FromArgb(34, 109, 184), Main.IC.TbPatients),
            New MapSection("Schedules", {"Appointments", "Provider Schedules", "Recurring Visits", "Schedule Reports"}, Color.FromArgb(16, 145, 122), Main.IC.TbSchedules),
            New MapSection("Claims", {"Create and Edit Claims", "CMS-1500 Claims", "UB-04 Claims", "Repeat Claims and Visits", "Claim History", "Paper and Electronic Billing"}, Color.FromArgb(41, 91, 164), Main.IC.TbClaims),
            New MapSection("Pay & Adjustments", {"Insurance Payments", "Patient Payments", "Deductibles and Coinsurance", "Contractual Adjustments", "Write-Offs", "Rapid Bulk Posting"}, Color.FromArgb(103, 95, 168), Main.IC.TbPayAdj),
            New MapSection("Action Center", {"Claims Needing Follow-Up", "Rejections and Denials", "Ready to Rebill", "Ready for Secondary", "Aging and Collection Work", "Follow-Up Tasks"}, Color.FromArgb(189, 104, 44), Main.IC.TbRCM)
        }

    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        DrawMap(e.Graphics, ClientRectangle)
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        ' Every size change repaints, because all layout is computed from ClientRectangle.
        Invalidate()
    End Sub

#Region "Draw"

    Friend Sub DrawMap(g As Graphics, rc As Rectangle)
        If g Is Nothing Then
            Return
        End If

        g.ResetClip()
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.TextRenderingHint = TextRenderingHint.ClearTypeGridFit
        g.Clear(cBack)

        ' Below 320 by 260 only the cleared background is shown.
        If rc.Width < 320 OrElse rc.Height < 260 Then
            Return
        End If

        ' The DPI ratio is clamped to 0.9 through 1.15. At 96 DPI it is 1.0, and at 144 DPI 1.5
        ' becomes 1.15.
        Dim uiScale As Single = Math.Max(0.9F, Math.Min(1.15F, g.DpiX / 96.0F))
        Dim pad As Integer = ScaleInt(22, uiScale)
        Dim gap As Integer = ScaleInt(14, uiScale)
        Dim headerH As Integer = ScaleInt(86, uiScale)
        Dim rowH As Integer = ScaleInt(168, uiScale)
        Dim stripGap As Integer = ScaleInt(14, uiScale)
        Dim maxWidth As Integer = ScaleInt(1200, uiScale)
        Dim contentW As Integer = Math.Max(0, Math.Min(maxWidth, rc.Width - pad * 2))

        ' When the scaled content is too narrow, fixed compact metrics replace the scaled ones,
        ' and only fonts and inner offsets still use the 0.86 scale.
        If contentW < ScaleInt(690, uiScale) Then
            uiScale = 0.86F
            pad = 14
            gap = 8
            headerH = 66
            rowH = 146
            stripGap = 8
            maxWidth = ScaleInt(1200, uiScale)
            contentW = Math.Max(0, Math.Min(maxWidth, rc.Width - pad * 2))
        End If

        If contentW < ScaleInt(280, uiScale) Then
            Return
        End If

        Dim columns As Integer
        ' Worked example at 96 DPI with a width of 1000: contentW = min(1200, 1000 - 44) = 956,
        ' which is at least 930, so there are 3 columns and ceil(6 / 3) = 2 rows.
        If contentW >= ScaleInt(930, uiScale) Then
            columns = 3
        ElseIf contentW >= ScaleInt(610, uiScale) Then
            columns = 2
        Else
            columns = 1
        End If

        Dim rows As Integer = CInt(Math.Ceiling(Sections.Length / CDbl(columns)))
        ' The strip's rows come from its 7 tags. With contentW 956, that is 5 columns, 2 rows and
        ' stripH = 42 + 48 + 14 = 104.
        Dim stripColumns As Integer = Math.Max(1, Math.Min(7, contentW \ ScaleInt(160, uiScale)))
        Dim stripRows As Integer = CInt(Math.Ceiling(7.0 / stripColumns))
        Dim stripH As Integer = ScaleInt(42, uiScale) + stripRows * ScaleInt(24, uiScale) + ScaleInt(14, uiScale)

        Dim contentLeft As Integer = rc.Left + CInt(Math.Floor((rc.Width - contentW) / 2.0))
        Dim contentTop As Integer = pad + ScaleInt(8, uiScale)
        ' Continuing the example, cardW = floor((956 - 28) / 3) = 309 and contentLeft = 22, so the
        ' block is centered.
        Dim cardW As Integer = CInt(Math.Floor((contentW - gap * (columns - 1)) / CDbl(columns)))
        Dim sectionsTop As Integer = contentTop + headerH

        ' The example's full height is 30 + 86 + 336 + 14 + 14 + 104 = 584. If the client height
        ' minus pad is smaller, rows are shrunk to share the leftover space, but never below 132
        ' scaled, so content can still run past the bottom.
        If contentTop + headerH + rowH * rows + gap * (rows - 1) + stripGap + stripH > rc.Height - pad Then
            Dim availableRowsH As Integer = rc.Height - contentTop - pad - headerH - gap * (rows - 1) - stripGap - stripH
            ' For example, a height of 560 leaves 290 for rows, giving rowH 145.
            rowH = Math.Max(ScaleInt(132, uiScale), CInt(Math.Floor(availableRowsH / CDbl(rows))))
        End If

        DrawHeader(g, New Rectangle(contentLeft, contentTop, contentW, headerH), uiScale)

        For i As Integer = 0 To Sections.Length - 1
            Dim col As Integer = i Mod columns
            Dim row As Integer = i \ columns
            Dim cell As New Rectangle(contentLeft + col * (cardW + gap), sectionsTop + row * (rowH + gap), cardW, rowH)
            DrawSection(g, cell, Sections(i), uiScale)
        Next

        ' The strip sits below the last card row, using the final rowH.
        Dim bottomTop As Integer = sectionsTop + rowH * rows + gap * (rows - 1) + stripGap
        Dim bottomStrip As New Rectangle(contentLeft, bottomTop, contentW, stripH)
        DrawBottomStrip(g, bottomStrip, uiScale)
    End Sub

    Private Sub DrawHeader(g As Graphics, area As Rectangle, uiScale As Single)
        Using titleFont As New Font("Segoe UI", 24.0F * uiScale, FontStyle.Bold)
            Using subtitleFont As New Font("Segoe UI", 11.0F * uiScale, FontStyle.Regular)
                Using hintFont As New Font("Segoe UI", 9.0F * uiScale, FontStyle.Regular)
                    Using titleBrush As New SolidBrush(cText)
                        Using mutedBrush As New SolidBrush(cMuted)
                            g.DrawString("RalmeVio PM at a Glance", titleFont, titleBrush, area.Left, area.Top)
                            g.DrawString("A quick guide to where everything lives.", subtitleFont, mutedBrush, area.Left + 2, area.Top + ScaleInt(40, uiScale))
                            g.DrawString("Use the toolbar and menus above to explore the Sample Practice.", hintFont, mutedBrush, area.Left + 2, area.Top + ScaleInt(66, uiScale))
                        End Using
                    End Using
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Draws one card: a rounded white body, a 7 px accent bar, an optional icon, the title and as
    ''' many bulleted items as fit.
    ''' </summary>
    Private Sub DrawSection(g As Graphics, area As Rectangle, section As MapSection, uiScale As Single)
        Using path As GraphicsPath = RoundedRect(area, ScaleInt(7, uiScale))
            Using fill As New SolidBrush(cCard)
                Using border As New Pen(Color.FromArgb(202, 215, 228))
                    Using accentBrush As New SolidBrush(section.Accent)
                        g.FillPath(fill, path)
                        g.DrawPath(border, path)
                        ' The bar is a plain rectangle over the card's rounded left corners.
                        g.FillRectangle(accentBrush, area.Left, area.Top, ScaleInt(7, uiScale), area.Height)
                    End Using
                End Using
            End Using
        End Using

        Dim padX As Integer = ScaleInt(18, uiScale)
        Dim iconSize As Integer = ScaleInt(26, uiScale)

        If section.Icon IsNot Nothing Then
            Dim iconRect As New Rectangle(area.Left + padX, area.Top + ScaleInt(17, uiScale), iconSize, iconSize)
            g.DrawImage(section.Icon, iconRect)
        End If

        Using titleFont As New Font("Segoe UI", 13.0F * uiScale, FontStyle.Bold)
            Using itemFont As New Font("Segoe UI", 9.4F * uiScale, FontStyle.Regular)
                Using textBrush As New SolidBrush(cText)
                    Using mutedBrush As New SolidBrush(cMuted)
                        Using dotBrush As New SolidBrush(section.Accent)
                            Dim textLeft As Integer = area.Left + padX + iconSize + ScaleInt(10, uiScale)
                            Dim titleRect As New RectangleF(CSng(textLeft), CSng(area.Top + ScaleInt(15, uiScale)), CSng(area.Right - textLeft - padX), CSng(ScaleInt(30, uiScale)))
                            g.DrawString(section.Title, titleFont, textBrush, titleRect)

                            Dim itemTop As Integer = area.Top + ScaleInt(58, uiScale)
                            ' Item rows are the larger of 18 scaled and the font's line height
                            ' plus 2.
                            Dim rowH As Integer = Math.Max(ScaleInt(18, uiScale), CInt(Math.Round(CDbl(itemFont.GetHeight(g))) + 2))
                            ' Items that do not fit are skipped, not wrapped, and at least one is
                            ' always shown. For example, a 168 px card leaves 168 - 58 - 12 = 98
                            ' px, and 98 \ 18 = 5, so at an 18 px row height a sixth item is
                            ' dropped.
                            Dim maxItems As Integer = Math.Max(1, (area.Bottom - itemTop - ScaleInt(12, uiScale)) \ rowH)
                            For i As Integer = 0 To Math.Min(section.Items.Length, maxItems) - 1
                                Dim y As Integer = itemTop + i * rowH
                                g.FillEllipse(dotBrush, area.Left + padX + ScaleInt(2, uiScale), y + ScaleInt(6, uiScale), ScaleInt(5, uiScale), ScaleInt(5, uiScale))
                                Dim itemRect As New RectangleF(area.Left + padX + ScaleInt(16, uiScale), y, area.Width - padX * 2 - ScaleInt(16, uiScale), rowH + 2)
                                g.DrawString(section.Items(i), itemFont, mutedBrush, itemRect)
                            Next
                        End Using
                    End Using
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Draws the fixed reports strip as a tinted rounded panel with the tags laid out in a grid.
    ''' </summary>
    Private Sub DrawBottomStrip(g As Graphics, area As Rectangle, uiScale As Single)
        Using path As GraphicsPath = RoundedRect(area, ScaleInt(7, uiScale))
            Using fill As New SolidBrush(cStrip)
                Using border As New Pen(Color.FromArgb(202, 215, 228))
                    Using accentBrush As New SolidBrush(Color.FromArgb(0, 129, 148))
                        g.FillPath(fill, path)
                        g.DrawPath(border, path)
                        g.FillRectangle(accentBrush, area.Left, area.Top, ScaleInt(7, uiScale), area.Height)
                    End Using
                End Using
            End Using
        End Using

        Using titleFont As New Font("Segoe UI", 12.0F * uiScale, FontStyle.Bold)
            Using itemFont As New Font("Segoe UI", 9.2F * uiScale, FontStyle.Regular)
                Using textBrush As New SolidBrush(cText)
                    Using mutedBrush As New SolidBrush(cMuted)
                        Using accentBrush As New SolidBrush(Color.FromArgb(0, 129, 148))
                            Dim padX As Integer = ScaleInt(18, uiScale)
                            g.DrawString("Reports, Billing & Statements", titleFont, textBrush, area.Left + padX, area.Top + ScaleInt(14, uiScale))

                            Dim tags() As String = {"Aging Reports", "Production Reports", "Claim Reports", "Payment Reports", "Paper Claims", "Electronic Claims", "Patient Statements"}
                            Dim x As Integer = area.Left + padX
                            Dim y As Integer = area.Top + ScaleInt(46, uiScale)
                            ' Columns are the inner width divided by 160 scaled, clamped to 1
                            ' through the tag count. Each cell is at least 120 scaled wide, so
                            ' narrow strips can draw past the right edge.
                            Dim columns As Integer = Math.Max(1, Math.Min(tags.Length, (area.Width - padX * 2) \ ScaleInt(160, uiScale)))
                            Dim itemW As Integer = Math.Max(ScaleInt(120, uiScale), (area.Width - padX * 2) \ columns)
                            Dim rowH As Integer = ScaleInt(24, uiScale)

                            For i As Integer = 0 To tags.Length - 1
                                Dim col As Integer = i Mod columns
                                Dim row As Integer = i \ columns
                                Dim itemX As Integer = x + col * itemW
                                Dim itemY As Integer = y + row * rowH
                                g.FillEllipse(accentBrush, itemX, itemY + ScaleInt(7, uiScale), ScaleInt(5, uiScale), ScaleInt(5, uiScale))
                                g.DrawString(tags(i), itemFont, mutedBrush, New RectangleF(itemX + ScaleInt(14, uiScale), itemY, itemW - ScaleInt(16, uiScale), rowH))
                            Next
                        End Using
                    End Using
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Math.Round uses banker's rounding here, so 22 * 1.15 = 25.3 becomes 25 and 7 * 0.86 = 6.02
    ''' becomes 6.
    ''' </summary>
    Private Shared Function ScaleInt(value As Integer, uiScale As Single) As Integer
        Return CInt(Math.Round(value * uiScale))
    End Function

    ''' <summary>
    ''' Adds four quarter-circle corners clockwise from the top left, and CloseFigure joins them
    ''' with straight edges. The caller owns the returned path and must dispose it, as each caller
    ''' here does with Using.
    ''' </summary>
    Private Shared Function RoundedRect(area As Rectangle, radius As Integer) As GraphicsPath
        Dim path As New GraphicsPath()
        Dim diameter As Integer = radius * 2
        path.AddArc(area.Left, area.Top, diameter, diameter, 180, 90)
        path.AddArc(area.Right - diameter, area.Top, diameter, diameter, 270, 90)
        path.AddArc(area.Right - diameter, area.Bottom - diameter, diameter, diameter, 0, 90)
        path.AddArc(area.Left, area.Bottom - diameter, diameter, diameter, 90, 90)
        path.CloseFigure()
        Return path
    End Function

#End Region

    ''' <summary>
    ''' A value type holding one card's content. Items is an array, so copies of a MapSection share
    ''' the same item list.
    ''' </summary>
    Private Structure MapSection
        Friend Title As String
        Friend Items As String()
        Friend Accent As Color
        Friend Icon As Image

        Friend Sub New(sectionTitle As String, sectionItems As String(), sectionAccent As Color, sectionIcon As Image)
            Me.Title = sectionTitle
            Me.Items = sectionItems
            Me.Accent = sectionAccent
            Me.Icon = sectionIcon
        End Sub
    End Structure

End Class
