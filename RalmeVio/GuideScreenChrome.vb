' Builds a guide banner, a badge button and a pop-out guide panel for one screen, and places them
' directly on the host control while GuideEngine stores their state. The constructor creates every
' control from the GuideContent. Install must follow to attach them, lay them out and pick the
' badge style from ShouldShowGuide. The badge or the banner's Show me button opens the panel,
' either dismiss button writes a dismissal and hides everything, and Close only hides the panel.
' Host resizes re-run LayoutGuide, and some users get a badge menu that deletes stored guide
' state.
Imports System.Drawing
Imports System.Windows.Forms

Public Class GuideScreenChrome
    Inherits Panel

    Private ReadOnly HostForm As Form
    ''' <summary>
    ''' Receives the banner, badge and guide panel as children; its client size drives LayoutGuide.
    ''' </summary>
    Private ReadOnly HostPanel As Control
    Private ReadOnly Content As GuideContent
    Private ReadOnly UserId As Integer

    Private WithEvents BannerPanel As Panel
    Private WithEvents BadgeButton As Button
    Private WithEvents GuidePanel As Panel
    Private WithEvents ShowButton As Button
    Private WithEvents BannerDismissButton As Button
    Private WithEvents PanelCloseButton As Button
    Private WithEvents PanelDismissButton As Button

    Private ResetMenu As ContextMenuStrip

    ''' <summary>
    ''' Controls are built here but stay detached until Install, while the resize hook is live at
    ''' once, so resizes before Install already lay out the detached controls.
    ''' </summary>
    Public Sub New(ownerForm As Form, parentControl As Control, guideContent As GuideContent, loginUserId As Integer)
        HostForm = ownerForm
        HostPanel = parentControl
        Content = guideContent
        UserId = loginUserId
        BuildControls()
        AddHandler HostPanel.Resize, AddressOf HostPanel_Resize
    End Sub

    ''' <summary>
    ''' When the guide should show, the badge gets the attention style. The banner appears and the
    ''' guide is marked seen only if ShowBanner is set. Being marked seen does not hide the guide
    ''' next time; only a dismissal does.
    ''' </summary>
    Public Sub Install()
        If HostPanel Is Nothing OrElse Content Is Nothing Then Return

        AddGuideControl(BannerPanel)
        AddGuideControl(BadgeButton)
        AddGuideControl(GuidePanel)
        LayoutGuide()

        If GuideEngine.ShouldShowGuide(UserId, Content.GuideType, Content.ScreenName, Content.GuideKey, Content.AppVersion) Then
            BannerPanel.Visible = Content.ShowBanner
            ApplyBadgeAttentionStyle()
            If Content.ShowBanner Then
                GuideEngine.MarkGuideSeen(UserId, Content.GuideType, Content.ScreenName, Content.GuideKey, Content.AppVersion)
            End If
        Else
            BannerPanel.Visible = False
            ApplyBadgeNormalStyle()
        End If
    End Sub

    ''' <summary>
    ''' Example with an 800 by 500 host: the banner sits at (14, 44) with width 772, the badge at x
    ''' 676 with width 108, and the guide panel at x 470 with width 312 and height Min(360, Max(260,
    ''' 436)) = 360. A 300-high host gives the floor height of 260.
    ''' </summary>
    Public Sub LayoutGuide()
        If BannerPanel Is Nothing Then Return

        Dim hostWidth = HostPanel.ClientSize.Width
        Dim hostHeight = HostPanel.ClientSize.Height

        BannerPanel.SetBounds(14, 44, Math.Max(300, hostWidth - 28), 36)
        BadgeButton.SetBounds(Math.Max(0, hostWidth - 124), 8, 108, 26)
        GuidePanel.SetBounds(hostWidth - 330, 44, 312, Math.Min(360, Math.Max(260, hostHeight - 64)))

        ' Each BringToFront puts its control on top, so the banner ends topmost, above the guide
        ' panel it overlaps at y 44, and the badge ends lowest.
        BadgeButton.BringToFront()
        GuidePanel.BringToFront()
        BannerPanel.BringToFront()
    End Sub

    Private Sub BuildControls()
        BannerPanel = New Panel()
        BadgeButton = New Button()
        GuidePanel = New Panel()
        ShowButton = New Button()
        BannerDismissButton = New Button()
        PanelCloseButton = New Button()
        PanelDismissButton = New Button()

        BannerPanel.BackColor = Color.FromArgb(227, 246, 242)
        BannerPanel.BorderStyle = BorderStyle.FixedSingle

        ' Added to BannerPanel first, so BannerPanel_Resize finds this label as Controls(0).
        Dim lbl As New Label()
        lbl.AutoSize = False
        lbl.Text = Content.BannerText
        lbl.ForeColor = Color.FromArgb(33, 99, 120)
        lbl.Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
        lbl.TextAlign = ContentAlignment.MiddleLeft
        lbl.SetBounds(12, 0, 650, 34)

        ShowButton.Text = "Show me"
        ShowButton.FlatStyle = FlatStyle.Flat
        ShowButton.FlatAppearance.BorderSize = 0
        ShowButton.BackColor = Color.FromArgb(33, 132, 156)
        ShowButton.ForeColor = Color.White
        ' These offsets are provisional, since BannerPanel_Resize moves both buttons from the
        ' banner's width once LayoutGuide sizes it.
        ShowButton.SetBounds(700, 5, 78, 24)

        BannerDismissButton.Text = "Dismiss"
        BannerDismissButton.FlatStyle = FlatStyle.Flat
        BannerDismissButton.FlatAppearance.BorderSize = 0
        BannerDismissButton.BackColor = Color.FromArgb(207, 232, 228)
        BannerDismissButton.ForeColor = Color.FromArgb(33, 99, 120)
        BannerDismissButton.SetBounds(784, 5, 76, 24)

        BannerPanel.Controls.Add(lbl)
        BannerPanel.Controls.Add(ShowButton)
        BannerPanel.Controls.Add(BannerDismissButton)

        AddHandler BannerPanel.Resize, AddressOf BannerPanel_Resize

        ApplyBadgeNormalStyle()
        BadgeButton.FlatStyle = FlatStyle.Flat
        BadgeButton.FlatAppearance.BorderSize = 1
        BadgeButton.Font = New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

        GuidePanel.BackColor = Color.White
        GuidePanel.BorderStyle = BorderStyle.FixedSingle
        GuidePanel.Visible = False

        BuildGuidePanelContent()
        BuildResetMenu()
    End Sub

    ''' <summary>
    ''' Skips controls that already have a parent, so calling Install again does not add them twice.
    ''' </summary>
    Private Sub AddGuideControl(ctl As Control)
        If ctl.Parent Is Nothing Then
            HostPanel.Controls.Add(ctl)
        End If
    End Sub

    ''' <summary>
    ''' Example with a 772-wide banner: the label becomes 582 wide, Show me moves to 606 and Dismiss
    ''' to 688, ending at 764.
    ''' </summary>
    Private Sub BannerPanel_Resize(sender As Object, e As EventArgs)
        If BannerPanel.Controls.Count = 0 Then Return
        BannerPanel.Controls(0).Width = Math.Max(120, BannerPanel.Width - 190)
        ShowButton.Left = BannerPanel.Width - 166
        BannerDismissButton.Left = BannerPanel.Width - 84
    End Sub

    Private Sub BuildGuidePanelContent()
        Dim title As New Label()
        title.AutoSize = False
        title.Text = Content.PanelTitle
        title.Font = New Font("Microsoft Sans Serif", 11, FontStyle.Bold)
        title.ForeColor = Color.FromArgb(33, 99, 176)
        title.SetBounds(16, 14, 250, 24)

        PanelCloseButton.Text = "Close"
        PanelCloseButton.FlatStyle = FlatStyle.Flat
        PanelCloseButton.FlatAppearance.BorderColor = Color.FromArgb(156, 185, 216)
        PanelCloseButton.BackColor = Color.White
        PanelCloseButton.ForeColor = Color.FromArgb(33, 99, 176)

        ' Bullets stack 42 pixels apart from y 52, and the buttons sit 10 below the next slot.
        ' Three bullets take 52, 94 and 136, leave y at 178 and put the buttons at 188. Bullets
        ' must not be Nothing, and an empty array puts the buttons at 62.
        Dim y = 52
        For Each bullet In Content.Bullets
            Dim b As New Label()
            b.AutoSize = False
            b.Text = "- " & bullet
            b.Font = New Font("Microsoft Sans Serif", 8.5!, FontStyle.Regular)
            b.ForeColor = Color.FromArgb(42, 55, 72)
            b.SetBounds(18, y, 270, 38)
            GuidePanel.Controls.Add(b)
            y += 42
        Next

        PanelDismissButton.Text = "Got it"
        PanelDismissButton.FlatStyle = FlatStyle.Flat
        PanelDismissButton.FlatAppearance.BorderSize = 0
        PanelDismissButton.BackColor = Color.FromArgb(33, 99, 176)
        PanelDismissButton.ForeColor = Color.White
        PanelDismissButton.SetBounds(204, y + 10, 84, 28)
        PanelCloseButton.SetBounds(112, y + 10, 84, 28)

        GuidePanel.Controls.Add(title)
        GuidePanel.Controls.Add(PanelCloseButton)
        GuidePanel.Controls.Add(PanelDismissButton)
    End Sub

    Private Sub BuildResetMenu()
        ' Only users flagged by Main.IsDev, Main.IsSupport or Main.IsEssj get the menu; for others
        ' ResetMenu stays Nothing and the badge has no context menu.
        If Not (Main.IsDev OrElse Main.IsSupport OrElse Main.IsEssj) Then Return

        ResetMenu = New ContextMenuStrip()
        ResetMenu.Items.Add("Reset guides for current user", Nothing, AddressOf ResetCurrentUser_Click)
        ResetMenu.Items.Add("Reset guides for current screen", Nothing, AddressOf ResetCurrentScreen_Click)
        ResetMenu.Items.Add("Reset all guide state", Nothing, AddressOf ResetAllGuides_Click)

        BadgeButton.ContextMenuStrip = ResetMenu
    End Sub

    ''' <summary>
    ''' Raises the panel over the banner it overlaps, then the badge; the next LayoutGuide puts the
    ''' banner back on top.
    ''' </summary>
    Private Sub OpenGuidePanel()
        GuidePanel.Visible = True
        GuidePanel.BringToFront()
        BadgeButton.BringToFront()
    End Sub

    Private Sub ApplyBadgeNormalStyle()
        If BadgeButton Is Nothing Then Return
        BadgeButton.Text = "✨ What's New"
        BadgeButton.BackColor = Color.FromArgb(232, 244, 255)
        BadgeButton.ForeColor = Color.FromArgb(33, 99, 176)
        BadgeButton.FlatAppearance.BorderColor = Color.FromArgb(88, 151, 214)
    End Sub

    Private Sub ApplyBadgeAttentionStyle()
        If BadgeButton Is Nothing Then Return
        BadgeButton.Text = "✨ New in 8.0"
        BadgeButton.BackColor = Color.FromArgb(255, 248, 214)
        BadgeButton.ForeColor = Color.FromArgb(33, 99, 176)
        BadgeButton.FlatAppearance.BorderColor = Color.FromArgb(88, 151, 214)
    End Sub

    ''' <summary>
    ''' Writes the dismissal first, then hides the banner and panel. DismissGuide swallows database
    ''' errors, so the controls hide even when nothing was saved, and the guide then returns on the
    ''' next Install.
    ''' </summary>
    Private Sub Dismiss(dismissType As String)
        GuideEngine.DismissGuide(UserId, Content.GuideType, Content.ScreenName, Content.GuideKey, Content.AppVersion, dismissType)
        BannerPanel.Visible = False
        GuidePanel.Visible = False
        ApplyBadgeNormalStyle()
    End Sub

    Private Sub ShowButton_Click(sender As Object, e As EventArgs) Handles ShowButton.Click
        OpenGuidePanel()
    End Sub

    Private Sub BadgeButton_Click(sender As Object, e As EventArgs) Handles BadgeButton.Click
        OpenGuidePanel()
    End Sub

    Private Sub BannerDismissButton_Click(sender As Object, e As EventArgs) Handles BannerDismissButton.Click
        Dismiss(GuideEngine.DismissTypeDismissed)
    End Sub

    ''' <summary>
    ''' Hides the panel without writing anything, so the guide still counts as undismissed.
    ''' </summary>
    Private Sub PanelCloseButton_Click(sender As Object, e As EventArgs) Handles PanelCloseButton.Click
        GuidePanel.Visible = False
    End Sub

    Private Sub PanelDismissButton_Click(sender As Object, e As EventArgs) Handles PanelDismissButton.Click
        Dismiss(GuideEngine.DismissTypeGotIt)
    End Sub

    Private Sub HostPanel_Resize(sender As Object, e As EventArgs)
        LayoutGuide()
    End Sub

    ''' <summary>
    ''' Clears this user's rows for every screen. The banner and badge here are left as they are, so
    ''' the change shows on the next Install.
    ''' </summary>
    Private Sub ResetCurrentUser_Click(sender As Object, e As EventArgs)
        Try
            GuideEngine.ResetGuideForUser(UserId)
            MsgBox("Guide state reset for current user.", vbInformation, Main.C_ZENTEVEL)
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, Main.C_ZENTEVEL)
        End Try
    End Sub

    ''' <summary>
    ''' Clears every guide type, key and version for this user on this screen, not just this guide.
    ''' </summary>
    Private Sub ResetCurrentScreen_Click(sender As Object, e As EventArgs)
        Try
            GuideEngine.ResetGuideForScreen(UserId, Content.ScreenName)
            MsgBox("Guide state reset for this screen.", vbInformation, Main.C_ZENTEVEL)
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, Main.C_ZENTEVEL)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every user's guide state, not only the current user's.
    ''' </summary>
    Private Sub ResetAllGuides_Click(sender As Object, e As EventArgs)
        Try
            GuideEngine.ResetAllGuides()
            MsgBox("All guide state reset.", vbInformation, Main.C_ZENTEVEL)
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, Main.C_ZENTEVEL)
        End Try
    End Sub
End Class
