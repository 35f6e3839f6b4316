' Builds and shows an About dialog with version, build and license details, and lets the user copy
' the license code or run license actions. The constructor calls FormNew and then SetControls, and
' that order matters. FormNew fills the labels from shared values and from LC. SetControls then
' loads a header icon and calls ApplyModernLayout, which restyles the dialog and rewrites the
' version and build text that FormNew set. The link handlers, the copy handler and the close
' handlers then react to user input. HandleDestroyed passes the form to RF.Close.
Imports System.Drawing.Imaging
Imports System.IO

Partial Public Class FrAbout

    ''' <summary>
    ''' URL handed to the browser by the LnSelleRex link handler and by PcSelleRex_Click. It is
    ''' assigned in FormNew.
    ''' </summary>
    Dim cUrlSelleRex As String
    Dim cUrlEss As String

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNew()
        ' Must run after FormNew, because ApplyModernLayout rebuilds LbVersion and LbRelease by
        ' stripping the prefixes FormNew wrote.
        SetControls()

    End Sub

    Private Sub FormNew()

        Me.Text = String.Format("About {0}", C_MED)
        cUrlSelleRex = "www.vendor.example"
        cUrlEss = "www.vendor.example"

        ' Both branches format the build as at least four digits, so a build of 42 shows as
        ' "0042". Only the version text differs: the full version for IsDev, the short one
        ' otherwise.
        If IsDev Then
            LbVersion.Text = "Version: " & pcFullVersion
            LbRelease.Text = "Build: " & pcBuild.ToString("0000")
        Else
            LbVersion.Text = "Ver. " & pcFullVersionShort
            LbRelease.Text = "Build: " & pcBuild.ToString("0000")
        End If


        ' Makes the text of LnSelleRex clickable. The link carries the label text as its LinkData,
        ' but the click handler opens cUrlSelleRex instead.
        LnSelleRex.Links.Add(0, 200, LnSelleRex.Text)


        ' With LC present, the owner, company, license type, remaining days and code are filled.
        ' Without it, the code box is hidden and owner and company are blanked, while type and
        ' days keep their designer text.
        If LC Is Nothing = False Then
            LbRegOwner.Text = LC_RegOwner
            LbRegCompany.Text = LC_RegCompany

            If LC.IsEvaluationLicense Then
                TxLicenseType.Text = "Demo License"
                TxRemainingDays.Text = LC.RemainingUsageDays.ToString() + " Day(s)"

            Else
                TxLicenseType.Text = "Registered License"
                ' DateDiff counts calendar days from Today to DateExpires. An expiry ten days
                ' ahead shows "10 Day(s)", and an expiry already past gives a negative count.
                TxRemainingDays.Text = DateDiff(DateInterval.Day, Today, LC.DateExpires).ToString() + " Day(s)"

            End If
            TxLicenseCode.Text = LC.LicenseCode

        Else
            TxLicenseCode.Visible = False
            LbRegOwner.Text = ""
            LbRegCompany.Text = ""
        End If
        ' Replaces the "About" title set at the start of this method.
        If IsDev AndAlso IsDemoMode Then
            Me.Text = "DEMO MODE"
        End If

        ' The remove and deactivate links stay visible only when at least one of IsDev, IsSupport
        ' or IsEssj is set.
        If Not (IsDev Or IsSupport Or IsEssj) Then
            LnkRemoveLic.Visible = False
            LnkDeactivateLic.Visible = False
        End If

        WaitDelete()

    End Sub

    ''' <summary>
    ''' Runs when the form is first displayed. It resets the cursor and puts keyboard focus on
    ''' BtClose.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
        BtClose.Focus()
    End Sub

    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click

        Me.Close()

    End Sub
    Private Sub LnSelleRex_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnSelleRex.LinkClicked
        ' Marks the clicked link as visited so it is drawn in the visited color, then opens
        ' cUrlSelleRex in a browser process.
        LnSelleRex.Links(LnSelleRex.Links.IndexOf(e.Link)).Visited = True
        Process.Start("IExplore.exe", cUrlSelleRex)
    End Sub

    Private Sub PcEss_Click(sender As Object, e As EventArgs)
        Process.Start("IExplore.exe", cUrlEss)
    End Sub

    Private Sub PcSelleRex_Click(sender As Object, e As EventArgs)
        Process.Start("IExplore.exe", cUrlSelleRex)
    End Sub

    Private Sub LbDeactivate_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkDeactivateLic.LinkClicked
        If MsgBox("Are you sure you want to DEACTIVATE your current license?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Shows whatever LC.Deactivate returns in a message box. Nothing happens unless the
            ' user answers Yes.
            MsgBox(LC.Deactivate)
        End If
    End Sub

    Private Sub SetControls()

        Dim iconPath As String = ResolveHeaderIconPath()
        ' An empty path means no icon was found, and PcHeaderIcon then keeps its designer image.
        If iconPath <> "" Then
            ' Image.FromFile keeps the file locked until the image is disposed. The New Bitmap
            ' copy, or its crop, is what stays on screen, so src can be disposed at the end of Using.
            Using src As Image = Image.FromFile(iconPath)
                Dim full As New Bitmap(src)
                Dim cropped As Bitmap = CropTransparentImage(full)
                ' CropTransparentImage returns its input unchanged when nothing is visible. In
                ' that case full is the image being shown, so it is disposed only when a separate
                ' cropped copy exists.
                If cropped IsNot full Then full.Dispose()
                PcHeaderIcon.Image = cropped
                PcHeaderIcon.BringToFront()
            End Using
        End If

        ApplyModernLayout()

    End Sub

    ''' <summary>
    ''' Layout is suspended on the form and both group boxes while every position, size, color and
    ''' font is set. The Finally block resumes it even if a step throws, so the form is never left
    ''' with layout suspended.
    ''' </summary>
    Private Sub ApplyModernLayout()

        Me.SuspendLayout()
        GroupBox2.SuspendLayout()
        BsGroupBox1.SuspendLayout()

        Try
            Me.BackColor = Color.FromArgb(214, 228, 246)
            Me.ClientSize = New Size(560, 510)

            GroupBox2.BackColor = Color.White
            GroupBox2.ForeColor = Color.FromArgb(210, 223, 239)
            GroupBox2.FlatStyle = FlatStyle.Flat
            GroupBox2.Location = New Point(14, 14)
            GroupBox2.Size = New Size(532, 128)

            PcHeaderIcon.Location = New Point(18, 18)
            PcHeaderIcon.Size = New Size(40, 40)
            PcHeaderIcon.BackColor = Color.Transparent

            Label5.Location = New Point(68, 14)
            Label5.AutoSize = True
            Label5.ForeColor = Color.FromArgb(17, 63, 125)
            Label5.Font = New Font("Segoe UI", 15.75!, FontStyle.Bold)

            Label9.Location = New Point(68, 45)
            Label9.Size = New Size(270, 18)
            Label9.ForeColor = Color.FromArgb(82, 121, 176)
            Label9.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)

            ' Strips whichever prefix FormNew used ("Version:" or "Ver.") and puts "VERSION " in
            ' front. The result looks the same in both modes.
            Dim releaseVersion As String = LbVersion.Text.Replace("Version:", "").Replace("Ver.", "").Trim()
            LbVersion.Text = "VERSION " & releaseVersion
            LbVersion.Location = New Point(388, 18)
            LbVersion.Size = New Size(120, 18)
            LbVersion.ForeColor = Color.FromArgb(123, 151, 191)
            LbVersion.Font = New Font("Segoe UI", 8.25!, FontStyle.Regular)
            LbVersion.TextAlign = ContentAlignment.MiddleRight

            Panel1.Location = New Point(18, 76)
            Panel1.Size = New Size(150, 38)

            Panel2.Location = New Point(186, 76)
            Panel2.Size = New Size(158, 38)

            Panel3.Location = New Point(362, 76)
            Panel3.Size = New Size(152, 38)

            For Each item As Panel In {Panel1, Panel2, Panel3}
                item.BackColor = Color.White
                item.BorderStyle = BorderStyle.None
            Next

            Label6.Text = "BUILD"
            Label6.Location = New Point(0, 0)
            Label6.ForeColor = Color.FromArgb(123, 151, 191)
            Label6.Font = New Font("Segoe UI", 8.25!, FontStyle.Regular)

            ' Leaves only the padded number, because Label6 now shows the word BUILD above it.
            LbRelease.Text = LbRelease.Text.Replace("Build:", "").Trim()
            LbRelease.Location = New Point(0, 18)
            LbRelease.Size = New Size(140, 22)
            LbRelease.ForeColor = Color.FromArgb(17, 63, 125)
            LbRelease.Font = New Font("Segoe UI", 9.75!, FontStyle.Regular)
            LbRelease.TextAlign = ContentAlignment.MiddleLeft

            Label8.Location = New Point(0, 0)
            Label8.ForeColor = Color.FromArgb(123, 151, 191)
            Label8.Font = New Font("Segoe UI", 8.25!, FontStyle.Regular)

            Label2.Location = New Point(0, 18)
            Label2.Size = New Size(150, 22)
            Label2.ForeColor = Color.FromArgb(17, 63, 125)
            Label2.Font = New Font("Segoe UI", 9.75!, FontStyle.Regular)
            Label2.TextAlign = ContentAlignment.MiddleLeft

            Label10.Location = New Point(0, 0)
            Label10.ForeColor = Color.FromArgb(123, 151, 191)
            Label10.Font = New Font("Segoe UI", 8.25!, FontStyle.Regular)

            LnSelleRex.Location = New Point(0, 18)
            LnSelleRex.Size = New Size(150, 22)
            LnSelleRex.LinkColor = Color.FromArgb(32, 101, 194)
            LnSelleRex.Font = New Font("Segoe UI", 9.75!, FontStyle.Regular)
            LnSelleRex.TextAlign = ContentAlignment.MiddleLeft

            BsGroupBox1.BackColor = Color.White
            BsGroupBox1.ForeColor = Color.FromArgb(76, 103, 145)
            BsGroupBox1.FlatStyle = FlatStyle.Flat
            BsGroupBox1.Location = New Point(14, 148)
            BsGroupBox1.Size = New Size(532, 300)
            BsGroupBox1.Text = "LICENSE INFORMATION"
            BsGroupBox1.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)

            ' Moves LnkRemoveLic into BsGroupBox1 if it sits elsewhere, so the Location below is
            ' measured from the group box. It is detached from any old parent first.
            If LnkRemoveLic.Parent IsNot BsGroupBox1 Then
                If LnkRemoveLic.Parent IsNot Nothing Then
                    LnkRemoveLic.Parent.Controls.Remove(LnkRemoveLic)
                End If
                BsGroupBox1.Controls.Add(LnkRemoveLic)
            End If

            LnkRemoveLic.Location = New Point(392, 24)
            LnkRemoveLic.Size = New Size(112, 26)
            LnkRemoveLic.BackColor = Color.FromArgb(250, 252, 255)
            LnkRemoveLic.LinkColor = Color.FromArgb(198, 205, 216)
            LnkRemoveLic.ActiveLinkColor = Color.FromArgb(153, 165, 184)
            LnkRemoveLic.DisabledLinkColor = Color.FromArgb(198, 205, 216)
            LnkRemoveLic.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)
            LnkRemoveLic.TextAlign = ContentAlignment.MiddleCenter
            LnkRemoveLic.BorderStyle = BorderStyle.FixedSingle

            Lb1.Text = "OWNER"
            Lb2.Text = "COMPANY"
            Label3.Text = "LICENSE TYPE"
            Label4.Text = "REMAINING DAYS"
            Label1.Text = "LICENSE CODE"
            ' Gives the five caption labels one shared style and size, then places each one below.
            For Each lbl As Label In {Lb1, Lb2, Label3, Label4, Label1}
                lbl.ForeColor = Color.FromArgb(123, 151, 191)
                lbl.Font = New Font("Segoe UI", 8.25!, FontStyle.Regular)
                lbl.TextAlign = ContentAlignment.MiddleLeft
                lbl.BackColor = Color.Transparent
                lbl.Size = New Size(110, 18)
            Next

            Lb1.Location = New Point(18, 60)
            Lb2.Location = New Point(18, 90)
            Label3.Location = New Point(18, 120)
            Label4.Location = New Point(18, 150)
            Label1.Location = New Point(18, 188)

            LbRegOwner.ForeColor = Color.FromArgb(17, 34, 68)
            LbRegOwner.Font = New Font("Segoe UI", 9.75!, FontStyle.Regular)
            LbRegOwner.Location = New Point(125, 60)
            LbRegOwner.Size = New Size(270, 20)
            LbRegOwner.TextAlign = ContentAlignment.MiddleLeft

            LbRegCompany.ForeColor = Color.FromArgb(17, 34, 68)
            LbRegCompany.Font = New Font("Segoe UI", 9.75!, FontStyle.Regular)
            LbRegCompany.Location = New Point(125, 90)
            LbRegCompany.Size = New Size(270, 20)
            LbRegCompany.TextAlign = ContentAlignment.MiddleLeft

            TxLicenseType.ForeColor = Color.FromArgb(17, 34, 68)
            TxLicenseType.Font = New Font("Segoe UI", 9.75!, FontStyle.Regular)
            TxLicenseType.Location = New Point(125, 120)
            TxLicenseType.Size = New Size(270, 20)
            TxLicenseType.TextAlign = ContentAlignment.MiddleLeft

            TxRemainingDays.ForeColor = Color.FromArgb(17, 34, 68)
            TxRemainingDays.Font = New Font("Segoe UI", 9.75!, FontStyle.Regular)
            TxRemainingDays.Location = New Point(125, 150)
            TxRemainingDays.Size = New Size(270, 20)
            TxRemainingDays.TextAlign = ContentAlignment.MiddleLeft

            TxLicenseCode.Location = New Point(18, 212)
            TxLicenseCode.Size = New Size(486, 56)
            TxLicenseCode.BorderStyle = BorderStyle.FixedSingle
            TxLicenseCode.BackColor = Color.FromArgb(246, 250, 255)
            TxLicenseCode.ForeColor = Color.FromArgb(42, 70, 114)
            TxLicenseCode.Font = New Font("Consolas", 8.5!, FontStyle.Regular)
            TxLicenseCode.Padding = New Padding(10, 8, 10, 8)

            Label7.Location = New Point(18, 447)
            Label7.Size = New Size(250, 22)
            Label7.ForeColor = Color.FromArgb(123, 151, 191)
            Label7.Font = New Font("Segoe UI", 8.25!, FontStyle.Regular)
            Label7.TextAlign = ContentAlignment.MiddleLeft

            BtClose.Location = New Point(430, 452)
            BtClose.Size = New Size(90, 28)
            BtClose.Text = "Close"
        Finally
            BsGroupBox1.ResumeLayout(False)
            GroupBox2.ResumeLayout(False)
            GroupBox2.PerformLayout()
            Me.ResumeLayout(False)
        End Try

    End Sub

    ''' <summary>
    ''' Searches for the header icon starting at the application's startup folder and moving up one
    ''' directory at a time. In each folder it checks Resources for the first PNG name and then the
    ''' second. For a start folder of bin\Debug, it checks bin\Debug, then bin, then the folder
    ''' above, and so on. When it reaches a root, GetParent returns Nothing, the loop ends and an
    ''' empty string is returned.
    ''' </summary>
    Private Function ResolveHeaderIconPath() As String

        Dim pcFolder As String = Application.StartupPath
        Do While pcFolder <> ""
            Dim iconPath As String = IO.Path.Combine(pcFolder, "Resources", "bravazo64x64.png")
            If IO.File.Exists(iconPath) Then
                Return iconPath
            End If

            iconPath = IO.Path.Combine(pcFolder, "Resources", "bravazo-icon.png")
            If IO.File.Exists(iconPath) Then
                Return iconPath
            End If

            Dim parent As IO.DirectoryInfo = IO.Directory.GetParent(pcFolder)
            If parent Is Nothing Then
                Exit Do
            End If
            pcFolder = parent.FullName
        Loop

        Return ""

    End Function

    ''' <summary>
    ''' Finds the smallest rectangle that holds every pixel whose alpha is above 8, so nearly
    ''' transparent edges are cut off. For example, if a 64x64 image has visible pixels only from x
    ''' 10 to 53 and y 4 to 59, it returns a 44x56 copy taken from (10,4). If no pixel passes the
    ''' test, maxX stays at -1 and the same bitmap object is returned, not a copy.
    ''' </summary>
    Private Function CropTransparentImage(src As Bitmap) As Bitmap

        Dim minX As Integer = src.Width
        Dim minY As Integer = src.Height
        Dim maxX As Integer = -1
        Dim maxY As Integer = -1

        For y As Integer = 0 To src.Height - 1
            For x As Integer = 0 To src.Width - 1
                If src.GetPixel(x, y).A > 8 Then
                    If x < minX Then minX = x
                    If y < minY Then minY = y
                    If x > maxX Then maxX = x
                    If y > maxY Then maxY = y
                End If
            Next
        Next

        If maxX < minX OrElse maxY < minY Then
            Return src
        End If

        Dim rect As New Rectangle(minX, minY, maxX - minX + 1, maxY - minY + 1)
        Return src.Clone(rect, PixelFormat.Format32bppArgb)

    End Function

    ''' <summary>
    ''' Passes the form to RF.Close when its window handle is destroyed.
    ''' </summary>
    Private Sub Form_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed

        RF.Close(Me)

    End Sub

    ''' <summary>
    ''' Asks for confirmation before calling LC.Remove.
    ''' </summary>
    Private Sub LnkRemoveLic_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LnkRemoveLic.LinkClicked

        If MsgBox("Are you sure you want to REMOVE your current license?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' The rerun flags are set and CloseMELVENIA is called only when Remove returns True. A
            ' declined or failed removal leaves everything as it was.
            If LC.Remove = True Then
                ' Both rerun flags are set before oFrMain.CloseMELVENIA is called.
                IsNeedReRun = True
                CycleReRun = True
                oFrMain.CloseMELVENIA()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking the code box copies the trimmed code and confirms with a message. An empty
    ''' or whitespace-only box does nothing.
    ''' </summary>
    Private Sub TxLicenseCode_DoubleClick(sender As Object, e As EventArgs) Handles TxLicenseCode.DoubleClick

        If TxLicenseCode.Text.Trim.Length > 0 Then
            Clipboard.SetText(TxLicenseCode.Text.Trim)
            MsgBox("License Code Copied to Clipboard")
        End If

    End Sub

End Class
