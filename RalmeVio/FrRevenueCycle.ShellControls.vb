' Builds the shell controls of the revenue-cycle form in code: the action strip above the claim
' grid, the grid band, the claim detail panel, the bottom action bar and the queue rows. Each
' Build method creates panels, attaches them to PnlRcmRoot or to the form, and fills them with
' labels and buttons from a few factory helpers. Button-like labels are drawn by hand: a Resize
' handler re-clips them to rounded corners, and a Paint handler draws their border from a colour
' kept in Tag. Queue rows are registered in key-indexed collections so that later code can update
' their badge, count and total labels.
Imports RalmeVioTools.Classes
Imports ClosedXML.Excel
Imports Color = System.Drawing.Color
Imports ExtensionMethods

Partial Public Class FrRevenueCycle
    Inherits bsFormRf

    ''' <summary>
    ''' Creates the strip above the grid, with fixed x positions for its buttons. The progress line
    ''' is not added to the strip but to PnlMetrics. The Bulk Mode button, the banner and the exit
    ''' button are all created at x 0.
    ''' </summary>
    Private Sub BuildRcmActionStrip()
        PnlActionStrip = New Panel()
        PnlActionStrip.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        PnlActionStrip.BackColor = Color.FromArgb(247, 249, 251)
        PnlRcmRoot.Controls.Add(PnlActionStrip)

        ' The session line starts with zero values and is rounded with an 8-pixel radius. The
        ' Resize handler re-clips it, because a region set once keeps its original size.
        LbProgressLine = CreateShellLabel("✓   Session: 0 claims cleared  ·  $0 moved forward  ·  0 remaining", 0, 0, 600, 30, True)
        LbProgressLine.BackColor = Color.FromArgb(246, 252, 248)
        LbProgressLine.ForeColor = Color.FromArgb(47, 112, 74)
        LbProgressLine.Font = New Font(Font.FontFamily, 8.0F, FontStyle.Regular)
        LbProgressLine.Padding = New Padding(16, 0, 0, 0)
        AddHandler LbProgressLine.Resize, Sub(sender, e)
                                              SetRoundedRegion(CType(sender, Control), 8)
                                          End Sub
        PnlMetrics.Controls.Add(LbProgressLine)
        SetRoundedRegion(LbProgressLine, 8)

        LbActionStartWith = CreateShellLabel("START WITH", 0, 14, 70, 18, True)
        LbActionStartWith.BackColor = PnlActionStrip.BackColor
        LbActionStartWith.ForeColor = Color.FromArgb(138, 153, 176)
        LbActionStartWith.Font = New Font(Font.FontFamily, 7.0F, FontStyle.Bold)
        PnlActionStrip.Controls.Add(LbActionStartWith)

        BtActionOldest = CreateActionStripButton("⟳ Oldest first", 72, 8, 106, 30, Color.White, Color.FromArgb(45, 55, 72), Color.FromArgb(220, 228, 238), False)
        AddHandler BtActionOldest.Click, AddressOf BtActionOldest_Click
        PnlActionStrip.Controls.Add(BtActionOldest)

        BtActionHighestBalance = CreateActionStripButton("$  Highest balance", 184, 8, 134, 30, Color.White, Color.FromArgb(45, 55, 72), Color.FromArgb(220, 228, 238), False)
        AddHandler BtActionHighestBalance.Click, AddressOf BtActionHighestBalance_Click
        PnlActionStrip.Controls.Add(BtActionHighestBalance)

        ' Hidden at first; it is wired to BtActionContinue_Click like the other buttons.
        BtActionContinue = CreateActionStripButton("▷ Continue where I left off", 326, 8, 180, 30, Color.FromArgb(255, 250, 235), Color.FromArgb(217, 119, 6), Color.FromArgb(245, RCM_METRICS_HEIGHT, 11), False)
        BtActionContinue.Visible = False
        AddHandler BtActionContinue.Click, AddressOf BtActionContinue_Click
        PnlActionStrip.Controls.Add(BtActionContinue)

        BtActionBulkMode = CreateActionStripButton("Bulk Actions", 0, 8, 124, 32, Color.FromArgb(22, 163, 74), Color.White, Color.FromArgb(22, 163, 74), True)
        AddHandler BtActionBulkMode.Click, AddressOf BtActionBulkMode_Click
        PnlActionStrip.Controls.Add(BtActionBulkMode)

        LbBulkModeBanner = CreateShellLabel("Bulk Mode: selecting individual claims from this list.", 0, 8, 420, 30, True)
        LbBulkModeBanner.BackColor = Color.FromArgb(239, 247, 255)
        LbBulkModeBanner.ForeColor = Color.FromArgb(0, 82, 204)
        LbBulkModeBanner.Font = New Font(Font.FontFamily, 8.0F, FontStyle.Bold)
        LbBulkModeBanner.Padding = New Padding(14, 0, 0, 0)
        LbBulkModeBanner.Visible = False
        AddHandler LbBulkModeBanner.Resize, Sub(sender, e)
                                                SetRoundedRegion(CType(sender, Control), 8)
                                            End Sub
        PnlActionStrip.Controls.Add(LbBulkModeBanner)
        SetRoundedRegion(LbBulkModeBanner, 8)

        BtBulkExitMode = CreateActionStripButton("Exit Bulk Mode", 0, 8, 122, 30, Color.FromArgb(0, 112, 192), Color.White, Color.FromArgb(0, 112, 192), True)
        AddHandler BtBulkExitMode.Click, AddressOf BtBulkExitMode_Click
        BtBulkExitMode.Visible = False
        PnlActionStrip.Controls.Add(BtBulkExitMode)

        ' Runs last, after every strip control has been created and added to the strip.
        UpdateBulkModeStrip()
    End Sub

    ''' <summary>
    ''' GridClaims is an existing instance that is only styled and placed here. It fills
    ''' PnlGridBand, and the band takes its size from the form's ClientSize at build time.
    ''' </summary>
    Private Sub BuildRcmClaimGrid()
        PnlGridBand = New Panel()
        ' With no Bottom anchor, the band widens with the form, but its height stays at
        ' ClientSize.Height - 300 from build time.
        PnlGridBand.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        PnlGridBand.Location = New Point(236, 218)
        PnlGridBand.Size = New Size(ClientSize.Width - 478, ClientSize.Height - 300)
        PnlGridBand.BackColor = Color.White
        PnlGridBand.BorderStyle = BorderStyle.None
        PnlRcmRoot.Controls.Add(PnlGridBand)

        GridClaims.Dock = DockStyle.Fill
        GridClaims.BackgroundColor = Color.FromArgb(247, 249, 251)
        GridClaims.BorderStyle = BorderStyle.None
        GridClaims.CellBorderStyle = DataGridViewCellBorderStyle.None
        GridClaims.GridColor = Color.White
        GridClaims.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        GridClaims.MultiSelect = True
        GridClaims.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        GridClaims.RowHeadersVisible = False
        GridClaims.AllowUserToAddRows = False
        GridClaims.AllowUserToDeleteRows = False
        ' The grid is read-only with full-row multi-select, so a click picks whole claim rows and
        ' cannot edit cells.
        GridClaims.ReadOnly = True
        GridClaims.RowTemplate.Height = 46
        GridClaims.DefaultCellStyle.Padding = New Padding(14, 8, 14, 8)
        GridClaims.DefaultCellStyle.SelectionBackColor = Color.FromArgb(239, 247, 255)
        GridClaims.DefaultCellStyle.SelectionForeColor = Color.FromArgb(15, 45, 80)
        GridClaims.DefaultCellStyle.BackColor = Color.White
        GridClaims.AlternatingRowsDefaultCellStyle.BackColor = Color.White
        GridClaims.ColumnHeadersHeight = 34
        GridClaims.EnableHeadersVisualStyles = False
        GridClaims.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(247, 249, 251)
        GridClaims.ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(118, 132, 155)
        GridClaims.ColumnHeadersDefaultCellStyle.Font = New Font(Font.FontFamily, 7.0F, FontStyle.Regular)
        ' Setting the header selection colours to the normal colours stops headers from
        ' highlighting when columns are selected.
        GridClaims.ColumnHeadersDefaultCellStyle.SelectionBackColor = GridClaims.ColumnHeadersDefaultCellStyle.BackColor
        GridClaims.ColumnHeadersDefaultCellStyle.SelectionForeColor = GridClaims.ColumnHeadersDefaultCellStyle.ForeColor
        GridClaims.ShowCellToolTips = False
        GridClaims.ScrollBars = ScrollBars.Vertical
        GridClaims.Visible = True
        PnlGridBand.Controls.Add(GridClaims)
        GridClaims.BringToFront()

        ' Builds the row context menu. Each item goes straight to a RowMenu handler, with no
        ' image.
        RowActionMenu = New ContextMenuStrip()
        RowActionMenu.Items.Add("Open Claim", Nothing, AddressOf RowMenuOpenClaim_Click)
        RowActionMenu.Items.Add("Pay / Adj", Nothing, AddressOf RowMenuPayAdj_Click)
        RowActionMenu.Items.Add("Add Note", Nothing, AddressOf RowMenuAddNote_Click)
        RowActionMenu.Items.Add("Proof of Service", Nothing, AddressOf RowMenuProofService_Click)
    End Sub

    ''' <summary>
    ''' The positions given to the labels here are only provisional: LayoutRcmDetailContents, called
    ''' at the end, moves and resizes every label into three columns.
    ''' </summary>
    Private Sub BuildRcmDetailPanel()
        PnlDetail = New Panel()
        PnlDetail.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ' Anchored top-right, so this position comes from ClientSize at build time and then
        ' follows the right edge on resize.
        PnlDetail.Location = New Point(ClientSize.Width - RCM_DETAIL_WIDTH - 8, RCM_CONTENT_TOP)
        ' There is no Bottom anchor, so the height is fixed at ClientSize.Height - 226 from build
        ' time.
        PnlDetail.Size = New Size(RCM_DETAIL_WIDTH, ClientSize.Height - 226)
        PnlDetail.BackColor = Color.White
        PnlDetail.BorderStyle = BorderStyle.None
        PnlDetail.Visible = True
        PnlRcmRoot.Controls.Add(PnlDetail)

        ' The title is the first control added to PnlDetail. LayoutRcmDetailContents relies on
        ' this when it resizes PnlDetail.Controls(0).
        Dim lbTitle As Label = CreateShellLabel("Claim Detail", 0, 0, PnlDetail.Width, 28, True)
        lbTitle.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        lbTitle.BackColor = Color.White
        lbTitle.ForeColor = Color.FromArgb(12, 24, 38)
        lbTitle.Padding = New Padding(8, 0, 0, 0)
        PnlDetail.Controls.Add(lbTitle)

        ' The body placeholder and LbDetailInfo are placed at the same spot. The body is visible
        ' at first and the info label is hidden, so only one of them shows.
        LbDetailBody = CreateShellLabel("Select a claim to view details", 10, 38, PnlDetail.Width - 20, 24, False)
        LbDetailBody.BackColor = PnlDetail.BackColor
        PnlDetail.Controls.Add(LbDetailBody)

        LbDetailInfo = CreateShellLabel("", 10, 38, PnlDetail.Width - 20, 110, False)
        LbDetailInfo.BackColor = PnlDetail.BackColor
        LbDetailInfo.Visible = False
        PnlDetail.Controls.Add(LbDetailInfo)

        LbDetailProblemTitle = CreateShellLabel("Problem:", 10, 154, PnlDetail.Width - 20, 18, True)
        LbDetailProblemTitle.BackColor = PnlDetail.BackColor
        LbDetailProblemTitle.Visible = False
        PnlDetail.Controls.Add(LbDetailProblemTitle)

        LbDetailProblem = CreateShellLabel("", 10, 174, PnlDetail.Width - 20, 70, False)
        LbDetailProblem.BorderStyle = BorderStyle.None
        LbDetailProblem.BackColor = Color.White
        LbDetailProblem.Padding = New Padding(6, 4, 6, 4)
        LbDetailProblem.Visible = False
        PnlDetail.Controls.Add(LbDetailProblem)

        LbDetailActionTitle = CreateShellLabel("Suggested Action:", 10, 254, PnlDetail.Width - 20, 18, True)
        LbDetailActionTitle.BackColor = PnlDetail.BackColor
        LbDetailActionTitle.Visible = False
        PnlDetail.Controls.Add(LbDetailActionTitle)

        LbDetailAction = CreateShellLabel("", 10, 274, PnlDetail.Width - 20, 70, False)
        LbDetailAction.BorderStyle = BorderStyle.None
        LbDetailAction.BackColor = Color.White
        LbDetailAction.Padding = New Padding(6, 4, 6, 4)
        LbDetailAction.Visible = False
        PnlDetail.Controls.Add(LbDetailAction)

        LayoutRcmDetailContents()
    End Sub

    ''' <summary>
    ''' Lays out three side-by-side columns: info, problem and action. Each column is a third of the
    ''' inner width after two 8-pixel gaps and the 10-pixel margins. For example, a panel width of
    ''' 640 gives contentWidth 620 and fieldWidth CInt(596 / 3) = 199. The columns then start at x
    ''' 10, 217 and 424.
    ''' </summary>
    Private Sub LayoutRcmDetailContents()
        Dim contentWidth As Integer = PnlDetail.Width - 20
        Dim fieldWidth As Integer = CInt((contentWidth - 24) / 3)
        ' The 180-pixel floor keeps narrow panels readable, but it can push columns past the right
        ' edge. A panel width of 400 gives 119 before the floor, so 180 is used, and the third
        ' column then starts at 386.
        If fieldWidth < 180 Then fieldWidth = 180

        ' PnlDetail itself must not be Nothing. The label checks below only let this run before
        ' those labels exist.
        If PnlDetail.Controls.Count > 0 Then
            PnlDetail.Controls(0).Size = New Size(PnlDetail.Width, 24)
        End If

        If LbDetailBody IsNot Nothing Then
            LbDetailBody.Location = New Point(10, 40)
            LbDetailBody.Size = New Size(contentWidth, 24)
        End If

        If LbDetailInfo IsNot Nothing Then
            LbDetailInfo.Location = New Point(10, 30)
            LbDetailInfo.Size = New Size(fieldWidth, 70)
        End If

        If LbDetailProblemTitle IsNot Nothing Then
            LbDetailProblemTitle.Location = New Point(18 + fieldWidth, 30)
            LbDetailProblemTitle.Size = New Size(fieldWidth, 18)
        End If

        If LbDetailProblem IsNot Nothing Then
            LbDetailProblem.Location = New Point(18 + fieldWidth, 50)
            LbDetailProblem.Size = New Size(fieldWidth, 48)
        End If

        If LbDetailActionTitle IsNot Nothing Then
            LbDetailActionTitle.Location = New Point(26 + fieldWidth * 2, 30)
            LbDetailActionTitle.Size = New Size(fieldWidth, 18)
        End If

        If LbDetailAction IsNot Nothing Then
            LbDetailAction.Location = New Point(26 + fieldWidth * 2, 50)
            ' The last column takes the leftover width, so it ends flush with the content edge.
            ' With fieldWidth 199, this gives 620 - (16 + 398) = 206, and it ends at 424 + 206 =
            ' 630 = 10 + 620.
            LbDetailAction.Size = New Size(contentWidth - (16 + fieldWidth * 2), 48)
        End If
    End Sub

    ''' <summary>
    ''' The bar is added to the form itself, not to PnlRcmRoot, and BringToFront keeps it above the
    ''' root panel. This method sets no location or width for the bar.
    ''' </summary>
    Private Sub BuildRcmActionBar()
        PnlActionBar = New Panel()
        PnlActionBar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        PnlActionBar.Height = RCM_ACTION_HEIGHT
        PnlActionBar.BackColor = Color.White
        PnlActionBar.Visible = True
        AddHandler PnlActionBar.Paint, AddressOf PnlActionBar_Paint
        Me.Controls.Add(PnlActionBar)
        PnlActionBar.BringToFront()

        LbBottomContext = CreateShellLabel("Select a claim to view details.", 10, 40, 900, 19, True)
        LbBottomContext.Font = New Font(Font.FontFamily, 9.5F, FontStyle.Bold)
        LbBottomContext.BackColor = PnlActionBar.BackColor
        PnlActionBar.Controls.Add(LbBottomContext)

        LbBottomProblem = CreateShellLabel("", 10, 64, 64, 16, True)
        LbBottomProblem.BackColor = PnlActionBar.BackColor
        PnlActionBar.Controls.Add(LbBottomProblem)
        LbBottomProblemText = CreateShellLabel("", 76, 64, 820, 16, False)
        LbBottomProblemText.BackColor = PnlActionBar.BackColor
        PnlActionBar.Controls.Add(LbBottomProblemText)

        LbBottomAction = CreateShellLabel("", 10, 82, 112, 16, True)
        LbBottomAction.BackColor = PnlActionBar.BackColor
        PnlActionBar.Controls.Add(LbBottomAction)
        LbBottomActionText = CreateShellLabel("", 124, 82, 780, 16, False)
        LbBottomActionText.BackColor = PnlActionBar.BackColor
        PnlActionBar.Controls.Add(LbBottomActionText)

        ' Called once the five bottom labels exist, and before any of the buttons are added.
        HideBottomClaimDetail()

        BtActionFollowUp = CreateActionStripButton("↯  Follow Up Now", 228, 6, 146, 34, Color.FromArgb(0, 112, 192), Color.White, Color.FromArgb(0, 112, 192), True)
        AddHandler BtActionFollowUp.Click, AddressOf BtActionFollowUp_Click
        PnlActionBar.Controls.Add(BtActionFollowUp)

        BtActionPrimary = CreateShellButton("Open Claim", 334, 8, 74, 26)
        AddHandler BtActionPrimary.Click, AddressOf BtActionPrimary_Click
        PnlActionBar.Controls.Add(BtActionPrimary)

        ' This button shows Pay / Adj and runs BtActionPayAdj_Click, whatever its field name
        ' suggests.
        BtActionNote = CreateShellButton("Pay / Adj", 378, 8, 70, 26)
        AddHandler BtActionNote.Click, AddressOf BtActionPayAdj_Click
        PnlActionBar.Controls.Add(BtActionNote)

        ' Captioned Patient and wired to BtActionPatient_Click. It starts hidden.
        BtActionWorked = CreateShellButton("Patient", 444, 8, 62, 26)
        BtActionWorked.Visible = False
        AddHandler BtActionWorked.Click, AddressOf BtActionPatient_Click
        PnlActionBar.Controls.Add(BtActionWorked)

        BtActionAddNote = CreateShellButton("Add Note", 510, 8, 66, 26)
        AddHandler BtActionAddNote.Click, AddressOf BtActionAddNote_Click
        PnlActionBar.Controls.Add(BtActionAddNote)

        BtActionProofService = CreateShellButton("Proof of Service", 580, 8, 106, 26)
        BtActionProofService.Visible = False
        AddHandler BtActionProofService.Click, AddressOf BtActionProofService_Click
        PnlActionBar.Controls.Add(BtActionProofService)

        BtActionRebill = CreateShellButton("Bulk Rebilled", 690, 8, 96, 26)
        AddHandler BtActionRebill.Click, AddressOf BtActionRebill_Click
        PnlActionBar.Controls.Add(BtActionRebill)

        ' Select All and Bulk Adjust share x 796. Both start hidden, so the code that shows them
        ' decides which of the two takes that spot.
        BtActionSelectAllVisible = CreateShellButton("Select All", 796, 8, 86, 26)
        BtActionSelectAllVisible.Visible = False
        AddHandler BtActionSelectAllVisible.Click, AddressOf BtBulkSelectAllVisible_Click
        PnlActionBar.Controls.Add(BtActionSelectAllVisible)

        BtActionClearSelection = CreateShellButton("Clear Selection", 912, 8, 112, 26)
        BtActionClearSelection.Visible = False
        AddHandler BtActionClearSelection.Click, AddressOf BtBulkClearSelection_Click
        PnlActionBar.Controls.Add(BtActionClearSelection)

        BtActionBulkAdjust = CreateShellButton("Bulk Adjust", 796, 8, 86, 26)
        BtActionBulkAdjust.Visible = False
        AddHandler BtActionBulkAdjust.Click, AddressOf BtActionBulkAdjust_Click
        PnlActionBar.Controls.Add(BtActionBulkAdjust)

        BtActionBulkAddNote = CreateShellButton("Bulk Add Note", 872, 8, 104, 26)
        AddHandler BtActionBulkAddNote.Click, AddressOf BtActionBulkAddNote_Click
        PnlActionBar.Controls.Add(BtActionBulkAddNote)

        BtPrevClaim = CreateShellButton("<- Prev", 0, 8, 70, 26)
        BtPrevClaim.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ' Prev and Next are placed from the form's ClientSize width and anchored right. This
        ' places them correctly only when the bar is as wide as the form's client area.
        BtPrevClaim.Location = New Point(ClientSize.Width - 164, 8)
        AddHandler BtPrevClaim.Click, AddressOf BtPrevClaim_Click
        PnlActionBar.Controls.Add(BtPrevClaim)

        BtNextClaim = CreateShellButton("Next ->", 0, 8, 70, 26)
        BtNextClaim.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        BtNextClaim.Location = New Point(ClientSize.Width - 84, 8)
        AddHandler BtNextClaim.Click, AddressOf BtNextClaim_Click
        PnlActionBar.Controls.Add(BtNextClaim)
    End Sub

    ''' <summary>
    ''' Draws a 1-pixel separator along the top edge of the action bar, across its full current
    ''' width.
    ''' </summary>
    Private Sub PnlActionBar_Paint(sender As Object, e As PaintEventArgs)
        Using linePen As New Pen(Color.FromArgb(218, 224, 230))
            e.Graphics.DrawLine(linePen, 0, 0, PnlActionBar.Width, 0)
        End Using
    End Sub

    ''' <summary>
    ''' Applies the shared look for plain bar buttons: white fill, dark text, centred caption, no
    ''' DialogResult and an empty Hint.
    ''' </summary>
    Private Function CreateShellButton(caption As String, x As Integer, y As Integer, w As Integer, h As Integer) As BtZentevel
        Dim bt As New BtZentevel()
        bt.BackColor = Color.White
        bt.DialogResult = DialogResult.None
        bt.Hint = ""
        bt.Location = New Point(x, y)
        bt.Size = New Size(w, h)
        bt.Text = caption
        bt.TextAlign = ContentAlignment.MiddleCenter
        bt.ForeColor = Color.FromArgb(45, 55, 72)
        Return bt
    End Function

    ''' <summary>
    ''' AutoSize is off so that the given size holds. Text is left-aligned and centred vertically. A
    ''' bold label gets a bold copy of the form's own Font, which several callers replace
    ''' afterwards.
    ''' </summary>
    Private Function CreateShellLabel(caption As String, x As Integer, y As Integer, w As Integer, h As Integer, bold As Boolean) As Label
        Dim lb As New Label()
        lb.AutoSize = False
        lb.Location = New Point(x, y)
        lb.Size = New Size(w, h)
        lb.Text = caption
        lb.TextAlign = ContentAlignment.MiddleLeft
        If bold Then
            lb.Font = New Font(Font, FontStyle.Bold)
        End If
        Return lb
    End Function

    ''' <summary>
    ''' Makes a clickable Label that looks like a rounded button. It uses a fixed Segoe UI 8 font
    ''' rather than the form's font. The border colour is stored in Tag for ActionStripButton_Paint
    ''' to read.
    ''' </summary>
    Private Function CreateActionStripButton(caption As String, x As Integer, y As Integer, w As Integer, h As Integer,
                                            fillColor As Color, textColor As Color, borderColor As Color,
                                            bold As Boolean) As Label
        Dim lb As Label = New Label()
        lb.AutoSize = False
        lb.Location = New Point(x, y)
        lb.Size = New Size(w, h)
        lb.Text = caption
        lb.TextAlign = ContentAlignment.MiddleCenter
        lb.BackColor = fillColor
        lb.ForeColor = textColor
        lb.Cursor = Cursors.Hand
        lb.Font = New Font("Segoe UI", 8.0F, If(bold, FontStyle.Bold, FontStyle.Regular))
        ' Tag must stay a Color, because the Paint handler casts it back with CType. Any other
        ' value in Tag would make painting fail.
        lb.Tag = borderColor
        AddHandler lb.Resize, Sub(sender, e)
                                  SetRoundedRegion(CType(sender, Control), 7)
                              End Sub
        AddHandler lb.Paint, AddressOf ActionStripButton_Paint
        ' The clip uses radius 7 on the full size, while the Paint border uses radius 7 on a
        ' rectangle one pixel smaller. This keeps the stroke inside the clipped region.
        SetRoundedRegion(lb, 7)
        Return lb
    End Function

    ''' <summary>
    ''' Anti-aliases and traces the rounded outline in the colour stored in Tag. Senders that are
    ''' not labels are ignored.
    ''' </summary>
    Private Sub ActionStripButton_Paint(sender As Object, e As PaintEventArgs)
        Dim lb As Label = TryCast(sender, Label)
        If lb Is Nothing Then Exit Sub
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' The frame is one pixel smaller on each axis, because a rectangle's right and bottom
        ' edges fall outside the visible pixels.
        Dim frame As Rectangle = New Rectangle(0, 0, lb.Width - 1, lb.Height - 1)
        Using framePath As Drawing2D.GraphicsPath = GetRoundedRectPath(frame, 7)
            Using borderPen As Pen = New Pen(CType(lb.Tag, Color))
                e.Graphics.DrawPath(borderPen, framePath)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Adds one 209x62 queue row at vertical offset y in PnlQueues. The caller chooses each y, so
    ''' rows overlap unless they are spaced at least 62 apart. The row and its four labels share the
    ''' same key in Tag and the same Click handler, so a click anywhere on the row reaches
    ''' QueueRow_Click.
    ''' </summary>
    Private Sub AddQueueRow(key As String, caption As String, y As Integer)
        Dim dotColor As Color = GetQueueDotColor(key)
        Dim queueTooltipText As String = GetQueueTooltipText(key)
        Dim row As New Panel With {
            .Tag = key,
            .Location = New Point(0, y),
            .Size = New Size(209, 62),
            .BackColor = Color.White
        }
        AddHandler row.Click, AddressOf QueueRow_Click
        ' The Paint lambda captures dotColor. It draws a 4-pixel accent bar on the left edge,
        ' inset 2 pixels from the top and from the bottom.
        AddHandler row.Paint, Sub(sender, e)
                                   Dim rowPanel As Panel = DirectCast(sender, Panel)
                                   Using accentBrush As New SolidBrush(dotColor)
                                       e.Graphics.FillRectangle(accentBrush, 0, 2, 4, rowPanel.Height - 4)
                                   End Using
                               End Sub
        PnlQueues.Controls.Add(row)
        ' The row, badge, count and total labels are stored under the queue key, so later code can
        ' update them without searching PnlQueues.
        QueueRows(key) = row
        ' A tooltip is set only when the shared ToolTip exists and the text is not empty. The same
        ' check is repeated for each child label, because a tooltip on the row panel does not show
        ' over its children.
        If RcmQueueTooltip IsNot Nothing AndAlso queueTooltipText.Length > 0 Then
            RcmQueueTooltip.SetToolTip(row, queueTooltipText)
        End If

        Dim lbName As Label = CreateShellLabel(caption, 26, 12, 132, 18, True)
        lbName.ForeColor = Color.FromArgb(30, 45, 65)
        lbName.BackColor = Color.Transparent
        lbName.Tag = key
        AddHandler lbName.Click, AddressOf QueueRow_Click
        row.Controls.Add(lbName)
        If RcmQueueTooltip IsNot Nothing AndAlso queueTooltipText.Length > 0 Then
            RcmQueueTooltip.SetToolTip(lbName, queueTooltipText)
        End If

        ' The badge starts at "0" with radius 9. Its Resize handler keeps the rounding correct if
        ' the width changes.
        Dim lbBadge As Label = CreateShellLabel("0", 164, 10, 30, 18, False)
        lbBadge.TextAlign = ContentAlignment.MiddleCenter
        lbBadge.Font = New Font(Font.FontFamily, 7.0F, FontStyle.Regular)
        lbBadge.ForeColor = Color.FromArgb(99, 122, 153)
        lbBadge.BackColor = Color.FromArgb(248, 250, 253)
        lbBadge.Tag = key
        AddHandler lbBadge.Click, AddressOf QueueRow_Click
        AddHandler lbBadge.Resize, Sub(sender, e)
                                       SetRoundedRegion(CType(sender, Control), 9)
                                   End Sub
        row.Controls.Add(lbBadge)
        SetRoundedRegion(lbBadge, 9)
        QueueBadgeLabels(key) = lbBadge
        If RcmQueueTooltip IsNot Nothing AndAlso queueTooltipText.Length > 0 Then
            RcmQueueTooltip.SetToolTip(lbBadge, queueTooltipText)
        End If

        ' The count starts at "all clear" and the total at "$0", matching an empty queue until the
        ' labels are first updated.
        Dim lbCount As Label = CreateShellLabel("all clear", 26, 34, 86, 18, False)
        lbCount.ForeColor = Color.FromArgb(130, 145, 168)
        lbCount.BackColor = Color.Transparent
        lbCount.Tag = key
        AddHandler lbCount.Click, AddressOf QueueRow_Click
        row.Controls.Add(lbCount)
        QueueCountLabels(key) = lbCount
        If RcmQueueTooltip IsNot Nothing AndAlso queueTooltipText.Length > 0 Then
            RcmQueueTooltip.SetToolTip(lbCount, queueTooltipText)
        End If

        Dim lbTotal As Label = CreateShellLabel("$0", 118, 34, 78, 18, True)
        lbTotal.TextAlign = ContentAlignment.MiddleRight
        lbTotal.ForeColor = Color.FromArgb(12, 24, 38)
        lbTotal.BackColor = Color.Transparent
        lbTotal.Tag = key
        AddHandler lbTotal.Click, AddressOf QueueRow_Click
        row.Controls.Add(lbTotal)
        QueueTotalLabels(key) = lbTotal
        If RcmQueueTooltip IsNot Nothing AndAlso queueTooltipText.Length > 0 Then
            RcmQueueTooltip.SetToolTip(lbTotal, queueTooltipText)
        End If
    End Sub

    ''' <summary>
    ''' Maps each known queue key to the colour of its accent bar. Any unmatched key, including a
    ''' miss caused by different letter case, gets the neutral grey from Case Else.
    ''' </summary>
    Private Function GetQueueDotColor(key As String) As Color
        Select Case key
            Case "FOLLOWUP"
                Return Color.FromArgb(236, 153, 153)
            Case "DENIALS"
                Return Color.FromArgb(250, 185, 128)
            Case "REBUILD"
                Return Color.FromArgb(252, RCM_LEFT_WIDTH, 106)
            Case "SECONDARY"
                Return Color.FromArgb(142, 190, 248)
            Case "RECENT"
                Return Color.FromArgb(185, 160, 228)
            Case "ACTIONTASKS"
                Return Color.FromArgb(126, 201, 160)
            Case "SECWATCH"
                Return Color.FromArgb(139, 92, 246)
            Case Else
                Return Color.FromArgb(180, 190, 205)
        End Select
    End Function

    ''' <summary>
    ''' Corner arcs run clockwise from top-left; a radius above half the smaller side overlaps.
    ''' </summary>
    Private Function GetRoundedRectPath(ByVal rect As Rectangle, ByVal radius As Integer) As Drawing2D.GraphicsPath
        Dim path As New Drawing2D.GraphicsPath()
        ' Each corner arc fits a square with sides twice the radius. Radius 7, for example, gives
        ' 14-pixel corner squares set against each edge of rect.
        Dim diameter As Integer = radius * 2
        ' Start angles 180, 270, 0 and 90, each with a 90-degree sweep, trace the top-left,
        ' top-right, bottom-right and bottom-left corners. AddArc joins them with straight edges.
        path.AddArc(rect.Left, rect.Top, diameter, diameter, 180, 90)
        path.AddArc(rect.Right - diameter, rect.Top, diameter, diameter, 270, 90)
        path.AddArc(rect.Right - diameter, rect.Bottom - diameter, diameter, diameter, 0, 90)
        path.AddArc(rect.Left, rect.Bottom - diameter, diameter, diameter, 90, 90)
        ' CloseFigure adds the final left edge, from the bottom-left arc back to the start, so
        ' both the fill region and the outline are closed.
        path.CloseFigure()
        Return path
    End Function

    ''' <summary>
    ''' Clips the control to rounded corners; called again on Resize, as the region keeps its old size.
    ''' </summary>
    Private Sub SetRoundedRegion(ByVal ctrl As Control, ByVal radius As Integer)
        ' A control with zero width or height is skipped and keeps its current Region. The Resize
        ' handlers set up elsewhere in this file apply the rounding once the control has a real
        ' size.
        If ctrl Is Nothing OrElse ctrl.Width <= 0 OrElse ctrl.Height <= 0 Then Exit Sub
        ' The path covers the full width and height. Borders drawn by the paint helpers use a
        ' rectangle one pixel smaller, so that their stroke stays inside this clip.
        Using path As Drawing2D.GraphicsPath = GetRoundedRectPath(New Rectangle(0, 0, ctrl.Width, ctrl.Height), radius)
            ctrl.Region = New Region(path)
        End Using
    End Sub

    ''' <summary>
    ''' Strokes a rounded border inside ctrl's bounds onto the given Graphics, with the same
    ''' geometry as the action-strip buttons. It does not change the Region, so clipping depends on
    ''' a separate call to SetRoundedRegion.
    ''' </summary>
    Private Sub PaintRoundedPanel(ByVal ctrl As Control, ByVal g As Graphics, ByVal borderColor As Color, ByVal radius As Integer)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Using path As Drawing2D.GraphicsPath = GetRoundedRectPath(New Rectangle(0, 0, ctrl.Width - 1, ctrl.Height - 1), radius)
            Using borderPen As New Pen(borderColor)
                g.DrawPath(borderPen, path)
            End Using
        End Using
    End Sub

End Class
