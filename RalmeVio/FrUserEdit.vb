' Edits one application user's name, login, password and rights, plus the providers that user may
' see, and writes them back through DM. The constructor runs LoadData (the Users row, the
' report-right flags and the arScu provider list), then GridInit, RePos, SetControls and the
' fixed-position restyle; the grid needs the provider list that LoadData fetches, so that order
' must hold. SetControls is where the rights rules are enforced, and most checkbox handlers call
' it. The ReportsRights table is shared by SetControls, the report handlers, the customize dialog
' and SaveData. Save runs CheckData, then SaveData, which writes the row, then the provider
' choices, then a security-customized flag.
Imports System.Windows.Forms

Public Class FrUserEdit
    Inherits bsFormRf

    ''' <summary>
    ''' The Users row being edited; LoadData fills the controls from it and SaveData writes the
    ''' controls back into it.
    ''' </summary>
    Private rwUser As DataRow
    ''' <summary>
    ''' Zero means a new user; after the first successful SaveRowById it is replaced by the ID in
    ''' the saved row.
    ''' </summary>
    Private IdUser As Integer = 0
    ''' <summary>
    ''' C_NEW or C_EDIT, chosen from IdUser in the constructor; only the window title depends on it.
    ''' </summary>
    Private Mode As Integer
    ''' <summary>
    ''' Holds the provider list (ItemLast.Providers) and the all-providers flag, loaded by LoadData
    ''' and saved by SaveData through DM.SaveScu.
    ''' </summary>
    Private User As arScu
    ''' <summary>
    ''' Maps each of the five report keys (ENRPTCLAIM, ENRPTLIST, ENRPTFINANCIAL, ENRPTPATIENT,
    ''' ENRPTSCH) to a Boolean. These values live here rather than in checkboxes, so the customize
    ''' dialog can edit them.
    ''' </summary>
    Private ReportsRights As Hashtable
    ''' <summary>
    ''' Header strip built on demand by BuildUserIdentityStrip; it stays Nothing until the first
    ''' restyle, which is why the badge handlers test for Nothing.
    ''' </summary>
    Private PnlUserIdentity As System.Windows.Forms.Panel
    Private LbUserIdentityName As System.Windows.Forms.Label
    Private LbUserIdentityLogin As System.Windows.Forms.Label
    Private LbSuperUserBadge As System.Windows.Forms.Label
    Private LbSecurityBadge As System.Windows.Forms.Label

    ''' <summary>
    ''' Leaves IdUser at 0 and Mode at its field default, so the title and the row lookup follow
    ''' that state.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        FormNew()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' An ID of 0 opens the form in new-user mode; any other value edits that user.
    ''' </summary>
    Public Sub New(ByVal nIdUser As Integer)

        IdUser = nIdUser

        If (IdUser = 0) Then
            Mode = C_NEW
        Else
            Mode = C_EDIT
        End If

        InitializeComponent()
        FormNew()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub FormNew()

        SuspendLayout()
        SetSize(500, 580, 497, 580)
        PcUgol.Image = IC.Ugol

        If Mode = C_NEW Then
            Text = "Edit New User"
        Else
            Text = "Edit User Info and Rights"
        End If

        ' Created before LoadData because checkbox changes made while loading already trigger
        ' SetControls, which writes into this table.
        ReportsRights = New Hashtable(5)

        ' When no row is found, the grid is never built and IsLoaded stays unset, so the provider
        ' radio handlers do nothing.
        If LoadData() Then
            GridInit()
        End If
        ' Runs RePos, then SetControls, then the restyle; the restyle reads checkbox states for
        ' the badges, so it must come after SetControls has settled them.
        RePos()
        SetControls()
        ApplyUserRightsUiStyle()
        ResumeLayout(False)
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Cursor = Cursors.Default
        TxLastName.Focus()
    End Sub

    ''' <summary>
    ''' Enforces the rights rules from the current checkbox states. Setting Checked raises
    ''' CheckedChanged only when the value actually changes, and several of those handlers call back
    ''' into this method. The recursion ends once a call finds nothing left to change.
    ''' </summary>
    Private Sub SetControls()
        ' A super user gets every module right and all five reports, with those boxes locked. Only
        ' a super user may also hold security access.
        If ChSuperUser.Checked Then
            ChEnSecurity.Enabled = True

            ChClaim.Checked = True
            ChClaimEdit.Checked = True
            ChClaimDel.Checked = True

            ChSch.Checked = True
            ChSchEdit.Checked = True
            ChSchDel.Checked = True

            ChPat.Checked = True
            ChPatEdit.Checked = True
            ChPatDel.Checked = True

            ChPay.Checked = True
            ChPayEdit.Checked = True
            ChPayDel.Checked = True

            ChSetup.Checked = True
            ChEnReport.Checked = True
            ChEnStatements.Checked = True
            ChRCM.Checked = True

            ReportsRights.Item("ENRPTCLAIM") = True
            ReportsRights.Item("ENRPTLIST") = True
            ReportsRights.Item("ENRPTFINANCIAL") = True
            ReportsRights.Item("ENRPTPATIENT") = True
            ReportsRights.Item("ENRPTSCH") = True

            ' Locking the boxes keeps the forced rights from being unticked while Super User is
            ' on.
            ChClaim.Enabled = False
            ChClaimEdit.Enabled = False
            ChClaimDel.Enabled = False

            ChSch.Enabled = False
            ChSchEdit.Enabled = False
            ChSchDel.Enabled = False

            ChPat.Enabled = False
            ChPatEdit.Enabled = False
            ChPatDel.Enabled = False

            ChPay.Enabled = False
            ChPayEdit.Enabled = False
            ChPayDel.Enabled = False

            ChSetup.Enabled = False
            ' Because Run Reports is disabled here, the check below leaves the customize button
            ' disabled for a super user even though reports are on.
            ChEnReport.Enabled = False
            BtCustome.Enabled = False
            ChEnStatements.Enabled = False
            ChRCM.Enabled = False

        Else
            ' Security access is withdrawn as soon as Super User is cleared.
            ChEnSecurity.Enabled = False
            ChEnSecurity.Checked = False
            ChEnStatements.Enabled = True

            ChClaim.Enabled = True
            ChClaimEdit.Enabled = True
            ChClaimDel.Enabled = True

            ChSch.Enabled = True
            ChSchEdit.Enabled = True
            ChSchDel.Enabled = True

            ChPat.Enabled = True
            ChPatEdit.Enabled = True
            ChPatDel.Enabled = True

            ChPay.Enabled = True
            ChPayEdit.Enabled = True
            ChPayDel.Enabled = True

            ChSetup.Enabled = True
            ChEnReport.Enabled = True
            BtCustome.Enabled = True
            ChRCM.Enabled = True

        End If

        ' Edit or Delete rights imply the base module right. For example, ticking Delete Data
        ' under Claims also ticks Claims.
        If ChClaimDel.Checked Or ChClaimEdit.Checked Then
            ChClaim.Checked = True
        End If

        If ChSchDel.Checked Or ChSchEdit.Checked Then
            ChSch.Checked = True
        End If

        If ChPatDel.Checked Or ChPatEdit.Checked Then
            ChPat.Checked = True
        End If

        If ChPayDel.Checked Or ChPayEdit.Checked Then
            ChPay.Checked = True
        End If

        ' With reports off, all five report rights are cleared. SaveData then stores them as False
        ' no matter what the customize dialog set earlier.
        If ChEnReport.Checked Then
            If ChEnReport.Enabled Then
                BtCustome.Enabled = True
            End If
        Else
            ReportsRights.Item("ENRPTCLAIM") = False
            ReportsRights.Item("ENRPTLIST") = False
            ReportsRights.Item("ENRPTFINANCIAL") = False
            ReportsRights.Item("ENRPTPATIENT") = False
            ReportsRights.Item("ENRPTSCH") = False
            BtCustome.Enabled = False
        End If

        ' With All Providers chosen the selection column cannot be edited, because
        ' RbAllProviders_Click has already marked every provider.
        If RbAllProviders.Checked Then
            Grid1.IsReadOnly = True
        Else
            Grid1.IsReadOnly = False
        End If

    End Sub

    ''' <summary>
    ''' Overrides the designer layout with fixed coordinates, inside one layout suspension so that
    ''' the controls are placed only once at the end.
    ''' </summary>
    Private Sub ApplyUserRightsUiStyle()
        SuspendLayout()
        ClientSize = New Size(506, 735)
        BackColor = Color.FromArgb(244, 247, 251)
        ' Reapplies the edit-mode title alongside the one set in FormNew.
        If Mode <> C_NEW Then Text = "Edit User Info and Rights"

        BuildUserIdentityStrip()

        StyleUserSection(Bx1, "USER DATA", 14, 58, 476, 86)
        StyleUserSection(Bx2, "USER RIGHTS", 14, 154, 476, 230)
        StyleUserSection(Bx3, "AVAILABLE PROVIDERS", 14, 394, 476, 232)

        LayoutUserDataSection()
        LayoutUserRightsSection()
        LayoutAvailableProvidersSection()
        StyleUserButtons()
        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The panel and labels are created and added only on the first call, so calling this again
    ''' restyles them without adding duplicate controls.
    ''' </summary>
    Private Sub BuildUserIdentityStrip()
        If PnlUserIdentity Is Nothing Then
            PnlUserIdentity = New Panel()
            LbUserIdentityName = New Label()
            LbUserIdentityLogin = New Label()
            LbSuperUserBadge = New Label()
            LbSecurityBadge = New Label()
            PnlUserIdentity.Controls.Add(LbUserIdentityName)
            PnlUserIdentity.Controls.Add(LbUserIdentityLogin)
            PnlUserIdentity.Controls.Add(LbSuperUserBadge)
            PnlUserIdentity.Controls.Add(LbSecurityBadge)
            Controls.Add(PnlUserIdentity)
        End If

        PnlUserIdentity.BackColor = Color.FromArgb(235, 241, 249)
        PnlUserIdentity.Location = New Point(0, 0)
        PnlUserIdentity.Size = New Size(ClientSize.Width, 52)
        PnlUserIdentity.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        LbUserIdentityName.Font = New Font("Segoe UI", 10.0!, FontStyle.Bold)
        LbUserIdentityName.ForeColor = Color.FromArgb(9, 45, 90)
        LbUserIdentityName.Location = New Point(14, 6)
        LbUserIdentityName.Size = New Size(220, 20)
        ' The name and login captions are taken from the text boxes as they stand when this runs.
        LbUserIdentityName.Text = TxLastName.Text.Trim() & ", " & TxFirstName.Text.Trim()

        LbUserIdentityLogin.Font = New Font("Segoe UI", 8.25!, FontStyle.Regular)
        LbUserIdentityLogin.ForeColor = Color.FromArgb(45, 62, 80)
        LbUserIdentityLogin.Location = New Point(14, 26)
        LbUserIdentityLogin.Size = New Size(180, 18)
        LbUserIdentityLogin.Text = "Login ID: " & TxLoginId.Text.Trim()

        ' Each badge is shown only while its checkbox is ticked. The CheckedChanged handlers keep
        ' that in step afterwards.
        StyleUserBadge(LbSuperUserBadge, "Super User", 316, 10, Color.FromArgb(255, 246, 204), Color.FromArgb(176, 122, 0), ChSuperUser.Checked)
        StyleUserBadge(LbSecurityBadge, "Security Access", 396, 10, Color.FromArgb(255, 232, 229), Color.FromArgb(186, 35, 24), ChEnSecurity.Checked)
    End Sub

    Private Sub StyleUserBadge(ByVal lbl As Label, ByVal badgeText As String, ByVal x As Integer, ByVal y As Integer, ByVal badgeBackColor As Color, ByVal badgeForeColor As Color, ByVal isVisible As Boolean)
        lbl.Text = badgeText
        lbl.Font = New Font("Segoe UI", 7.75!, FontStyle.Regular)
        lbl.TextAlign = ContentAlignment.MiddleCenter
        lbl.BackColor = badgeBackColor
        lbl.ForeColor = badgeForeColor
        lbl.BorderStyle = BorderStyle.FixedSingle
        lbl.Location = New Point(x, y)
        lbl.Size = New Size(76, 18)
        lbl.Visible = isVisible
    End Sub

    ''' <summary>
    ''' Applies the caption, font, colours and bounds that all three section boxes share.
    ''' </summary>
    Private Sub StyleUserSection(ByVal box As GroupBox, ByVal caption As String, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        box.Text = caption
        box.Font = New Font("Segoe UI", 8.25!, FontStyle.Bold)
        box.ForeColor = Color.FromArgb(7, 66, 120)
        box.BackColor = Color.White
        box.Location = New Point(x, y)
        box.Size = New Size(w, h)
    End Sub

    Private Sub LayoutUserDataSection()
        MoveUserLabel(Lb1, 14, 30, 100, "Last Name")
        MoveUserInput(TxLastName, 14, 48, 110)
        MoveUserLabel(Lb2, 132, 30, 100, "First Name")
        MoveUserInput(TxFirstName, 132, 48, 105)
        MoveUserLabel(Label2, 246, 30, 40, "MI")
        MoveUserInput(TxMiddleName, 246, 48, 40)
        MoveUserLabel(Lb4, 296, 30, 80, "Login ID")
        MoveUserInput(TxLoginId, 296, 48, 86)
        MoveUserLabel(Lb5, 392, 30, 80, "Password")
        MoveUserInput(TxPassword, 392, 48, 72)
    End Sub

    ''' <summary>
    ''' Places the rights checkboxes in a three-column grid. Each module has a header, its base
    ''' right, and indented Edit and Delete rights below it.
    ''' </summary>
    Private Sub LayoutUserRightsSection()
        ChSuperUser.Location = New Point(14, 30)
        ChSuperUser.Size = New Size(90, 22)
        ChSuperUser.Text = "Super User"
        ChSuperUser.BackColor = Color.FromArgb(232, 242, 255)

        ChEnSecurity.Location = New Point(112, 30)
        ChEnSecurity.Size = New Size(128, 22)
        ChEnSecurity.Text = "Access to Security"
        ChEnSecurity.BackColor = Color.FromArgb(255, 236, 234)

        ChRCM.Location = New Point(248, 30)
        ChRCM.Size = New Size(118, 22)
        ChRCM.Text = "Action Center"
        ChRCM.BackColor = Color.FromArgb(232, 242, 255)

        GroupBox3.Location = New Point(14, 58)
        GroupBox3.Size = New Size(448, 3)

        MoveUserModuleHeader("LbClaimsHeader", "Claims", 14, 70)
        MoveUserRight(ChClaim, 14, 90, "Claims")
        MoveUserRight(ChClaimEdit, 28, 110, "Edit Data")
        MoveUserRight(ChClaimDel, 28, 130, "Delete Data")

        MoveUserModuleHeader("LbScheduleHeader", "Schedule", 166, 70)
        MoveUserRight(ChSch, 166, 90, "Schedule")
        MoveUserRight(ChSchEdit, 180, 110, "Edit Data")
        MoveUserRight(ChSchDel, 180, 130, "Delete Data")

        MoveUserModuleHeader("LbStatementsHeader", "Statements", 318, 70)
        MoveUserRight(ChEnStatements, 318, 90, "Statements")

        MoveUserModuleHeader("LbPatientHeader", "Patient Data", 14, 148)
        MoveUserRight(ChPat, 14, 168, "Patient Data")
        MoveUserRight(ChPatEdit, 28, 188, "Edit Data")
        MoveUserRight(ChPatDel, 28, 208, "Delete Data")

        MoveUserModuleHeader("LbPayHeader", "Pay & Adj", 166, 148)
        MoveUserRight(ChPay, 166, 168, "Pay & Adj")
        MoveUserRight(ChPayEdit, 180, 188, "Edit Data")
        MoveUserRight(ChPayDel, 180, 208, "Delete Data")

        MoveUserModuleHeader("LbSetupHeader", "Setup", 318, 148)
        MoveUserRight(ChSetup, 318, 168, "Setup")
        MoveUserRight(ChEnReport, 318, 188, "Run Reports")
        ' Hidden in this layout, although SetControls still sets its Enabled state.
        BtCustome.Visible = False
    End Sub

    ''' <summary>
    ''' The radio buttons sit at y 0, on the group box's caption line, and the grid fills the rest
    ''' of the box.
    ''' </summary>
    Private Sub LayoutAvailableProvidersSection()
        RbAllProviders.Location = New Point(286, 0)
        RbAllProviders.Size = New Size(92, 18)
        RbSelectedProviders.Location = New Point(380, 0)
        RbSelectedProviders.Size = New Size(94, 18)

        Grid1.Location = New Point(1, 22)
        Grid1.Size = New Size(474, 206)
        Grid1.BackgroundColor = Color.White
        Grid1.BorderStyle = BorderStyle.None
        Grid1.EnableHeadersVisualStyles = False
        Grid1.ColumnHeadersDefaultCellStyle.BackColor = Color.FromArgb(214, 228, 244)
        Grid1.ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(8, 52, 100)
        Grid1.ColumnHeadersDefaultCellStyle.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        Grid1.DefaultCellStyle.BackColor = Color.White
        Grid1.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(246, 249, 253)
        Grid1.DefaultCellStyle.SelectionBackColor = Color.FromArgb(30, 82, 145)
        Grid1.DefaultCellStyle.SelectionForeColor = Color.White
        Grid1.RowTemplate.Height = 24
    End Sub

    Private Sub StyleUserButtons()
        BtSave.Text = "Save"
        BtSave.Font = New Font("Segoe UI", 8.25!, FontStyle.Bold)
        BtSave.ForeColor = Color.White
        BtSave.BackColor = Color.FromArgb(25, 85, 150)
        BtSave.Size = New Size(75, 28)
        BtSave.Location = New Point(351, 646)

        BtCancel.Text = "Cancel"
        BtCancel.Font = New Font("Segoe UI", 8.25!, FontStyle.Regular)
        BtCancel.BackColor = Color.White
        BtCancel.Size = New Size(65, 28)
        BtCancel.Location = New Point(432, 646)
    End Sub

    ''' <summary>
    ''' Looks the header up by name inside Bx2 and creates it only if it is absent, so repeated
    ''' layout passes reuse one label per module. TryCast yields Nothing for a missing control or
    ''' one that is not a Label.
    ''' </summary>
    Private Sub MoveUserModuleHeader(ByVal headerName As String, ByVal headerText As String, ByVal x As Integer, ByVal y As Integer)
        Dim lb As Label = TryCast(Bx2.Controls(headerName), Label)
        If lb Is Nothing Then
            lb = New Label()
            lb.Name = headerName
            Bx2.Controls.Add(lb)
        End If
        lb.Text = headerText
        lb.Font = New Font("Segoe UI", 7.75!, FontStyle.Bold)
        lb.ForeColor = Color.FromArgb(7, 66, 120)
        lb.BackColor = Color.White
        lb.BorderStyle = BorderStyle.None
        lb.Location = New Point(x, y)
        lb.Size = New Size(142, 18)
    End Sub

    Private Sub MoveUserRight(ByVal chk As CheckBox, ByVal x As Integer, ByVal y As Integer, ByVal rightText As String)
        chk.Text = rightText
        chk.Font = New Font("Segoe UI", 7.75!, FontStyle.Regular)
        chk.BackColor = Color.White
        chk.Location = New Point(x, y)
        chk.Size = New Size(130, 20)
    End Sub

    Private Sub MoveUserLabel(ByVal ctl As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal labelText As String)
        ctl.Text = labelText
        ctl.Font = New Font("Segoe UI", 8.0!, FontStyle.Regular)
        ctl.ForeColor = Color.FromArgb(55, 70, 90)
        ctl.Location = New Point(x, y)
        ctl.Size = New Size(w, 18)
    End Sub

    ''' <summary>
    ''' Keeps the control's own height and changes only its width and position.
    ''' </summary>
    Private Sub MoveUserInput(ByVal ctl As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer)
        ctl.Font = New Font("Segoe UI", 8.25!, FontStyle.Bold)
        ctl.Location = New Point(x, y)
        ctl.Size = New Size(w, ctl.Height)
        ctl.BackColor = Color.FromArgb(250, 252, 255)
    End Sub

    ''' <summary>
    ''' Discards the report-rights table and closes. Nothing is written to rwUser, so edits made on
    ''' the form are lost.
    ''' </summary>
    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        ReportsRights.Clear()
        Me.Close()
    End Sub

    ''' <summary>
    ''' DialogResult is set to OK only when both validation and every save step succeed; any failure
    ''' keeps the form open.
    ''' </summary>
    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        If CheckData() Then
            If SaveData() Then
                ReportsRights.Clear()
                DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reapplies the rights rules and then syncs the badges. The badges can still be Nothing here,
    ''' because LoadData sets this checkbox before the header strip exists.
    ''' </summary>
    Private Sub ChSuperUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChSuperUser.CheckedChanged
        SetControls()

        If Not LbSuperUserBadge Is Nothing Then
            LbSuperUserBadge.Visible = ChSuperUser.Checked
        End If

        ' SetControls may have unticked security access, so that badge is refreshed here as well.
        If Not LbSecurityBadge Is Nothing Then
            LbSecurityBadge.Visible = ChEnSecurity.Checked
        End If
    End Sub

    Private Sub ChEnSecurity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChEnSecurity.CheckedChanged
        If Not LbSecurityBadge Is Nothing Then
            LbSecurityBadge.Visible = ChEnSecurity.Checked
        End If
    End Sub

    ''' <summary>
    ''' Each Edit or Delete toggle reruns SetControls so the base module right is ticked to match.
    ''' </summary>
    Private Sub ChClaimEdit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChClaimEdit.CheckedChanged
        SetControls()
    End Sub

    Private Sub ChClaimDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChClaimDel.CheckedChanged
        SetControls()
    End Sub

    Private Sub ChSchEdit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChSchEdit.CheckedChanged
        SetControls()
    End Sub

    Private Sub ChSchDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChSchDel.CheckedChanged
        SetControls()
    End Sub

    Private Sub ChPatEdit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChPatEdit.CheckedChanged
        SetControls()
    End Sub

    Private Sub ChPatDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChPatDel.CheckedChanged
        SetControls()
    End Sub

    Private Sub ChPayEdit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChPayEdit.CheckedChanged
        SetControls()
    End Sub

    Private Sub ChPayDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChPayDel.CheckedChanged
        SetControls()
    End Sub

    ''' <summary>
    ''' Click fires after the checkbox has toggled, so Checked already holds the new state. Ticking
    ''' the base right grants Edit and Delete as well.
    ''' </summary>
    Private Sub ChClaim_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChClaim.Click
        If Not ChClaim.Checked Then
            ' Clearing Delete reruns SetControls while Edit is still ticked, which re-ticks
            ' Claims. Clearing Edit next and unticking Claims again restores the state the user
            ' chose.
            ChClaimDel.Checked = False
            ChClaimEdit.Checked = False
            ChClaim.Checked = False
        Else
            ChClaimDel.Checked = True
            ChClaimEdit.Checked = True
        End If

        SetControls()
    End Sub

    Private Sub ChSch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChSch.Click
        If Not ChSch.Checked Then
            ChSchDel.Checked = False
            ChSchEdit.Checked = False
            ChSch.Checked = False
        Else
            ChSchDel.Checked = True
            ChSchEdit.Checked = True
        End If

        SetControls()
    End Sub

    Private Sub ChPat_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChPat.Click
        If Not ChPat.Checked Then
            ChPatDel.Checked = False
            ChPatEdit.Checked = False
            ChPat.Checked = False
        Else
            ChPatDel.Checked = True
            ChPatEdit.Checked = True
        End If

        SetControls()
    End Sub

    Private Sub ChPay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChPay.Click
        If Not ChPay.Checked Then
            ChPayDel.Checked = False
            ChPayEdit.Checked = False
            ChPay.Checked = False
        Else
            ChPayDel.Checked = True
            ChPayEdit.Checked = True
        End If

        SetControls()
    End Sub

    ''' <summary>
    ''' Ticking Run Reports grants all five reports. Unticking is handled by SetControls, which
    ''' clears them.
    ''' </summary>
    Private Sub ChEnReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChEnReport.Click
        If ChEnReport.Checked Then
            ReportsRights.Item("ENRPTCLAIM") = True
            ReportsRights.Item("ENRPTLIST") = True
            ReportsRights.Item("ENRPTFINANCIAL") = True
            ReportsRights.Item("ENRPTPATIENT") = True
            ReportsRights.Item("ENRPTSCH") = True
        End If

        SetControls()
    End Sub

    Private Sub RbAllProviders_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbAllProviders.Click
        ' Before LoadData completes, User may still be Nothing, so clicks are ignored until then.
        If Not IsLoaded Then Return

        RbAllProviders.Checked = True
        RbSelectedProviders.Checked = False

        ' Marks every provider as selected, so the list on the grid already matches the
        ' all-providers choice.
        For nI As Integer = 0 To User.ItemLast.Providers.Count - 1
            User.ItemLast.Providers(nI).IsSelected = True
        Next

        SetControls()
    End Sub

    ''' <summary>
    ''' Leaves the current per-provider selections as they are and makes the grid editable through
    ''' SetControls.
    ''' </summary>
    Private Sub RbSelectedProviders_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbSelectedProviders.Click
        If Not IsLoaded Then Return

        RbAllProviders.Checked = False
        RbSelectedProviders.Checked = True

        SetControls()
    End Sub

    Private Sub BtCustome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCustome.Click
        ' Hands the form's ReportsRights table to the dialog; SaveData later reads the same table.
        Dim Form As New FrCustomizeReports(ReportsRights)

        RF.RunModal(Form)
    End Sub

    Private Function LoadData() As Boolean

        ' Returns False when there is no row for IdUser; the text boxes and checkboxes then keep
        ' their designer values.
        rwUser = DM.Users.GetRowById(IdUser)

        If rwUser Is Nothing Then
            Return False
        End If

        ' CStr and CBool need non-null column values; a DBNull in any of these columns makes the
        ' conversion throw.
        FillTxText(TxLastName, CStr(rwUser("LASTNAME")), 30)
        FillTxText(TxFirstName, CStr(rwUser("FIRSTNAME")), 30)
        FillTxText(TxMiddleName, CStr(rwUser("MIDDLENAME")), 30)
        FillTxText(TxLoginId, CStr(rwUser("LOGINID")), 30)
        FillTxText(TxPassword, CStr(rwUser("LOGINPASS")), 30)

        ' Each of these assignments can raise CheckedChanged and run SetControls partway through
        ' loading. The SetControls call in FormNew reapplies the rules once all values are in.
        ChSuperUser.Checked = CBool(rwUser("ENSUPER"))
        ChEnSecurity.Checked = CBool(rwUser("ENSECURITY"))
        ChEnStatements.Checked = CBool(rwUser("ENSTATEMENTS"))

        ChClaim.Checked = CBool(rwUser("ENCLAIM"))
        ChClaimEdit.Checked = CBool(rwUser("ENCLAIMEDIT"))
        ChClaimDel.Checked = CBool(rwUser("ENCLAIMDELETE"))

        ChSch.Checked = CBool(rwUser("ENSCH"))
        ChSchEdit.Checked = CBool(rwUser("ENSCHEDIT"))
        ChSchDel.Checked = CBool(rwUser("ENSCHDELETE"))

        ChPat.Checked = CBool(rwUser("ENPATIENT"))
        ChPatEdit.Checked = CBool(rwUser("ENPATIENTEDIT"))
        ChPatDel.Checked = CBool(rwUser("ENPATIENTDELETE"))

        ChPay.Checked = CBool(rwUser("ENPAYNADJ"))
        ChPayEdit.Checked = CBool(rwUser("ENPAYNADJEDIT"))
        ChPayDel.Checked = CBool(rwUser("ENPAYNADJDELETE"))

        ChSetup.Checked = CBool(rwUser("ENSETUP"))
        ChEnReport.Checked = CBool(rwUser("ENREPORT"))
        ChRCM.Checked = CBool(rwUser("ENRCM"))

        ' Clear is needed before Add, because SetControls may already have put these keys in the
        ' table while the checkboxes were being set, and Hashtable.Add throws on a duplicate key.
        ReportsRights.Clear()
        ReportsRights.Add("ENRPTCLAIM", CBool(rwUser("ENRPTCLAIM")))
        ReportsRights.Add("ENRPTLIST", CBool(rwUser("ENRPTLIST")))
        ReportsRights.Add("ENRPTFINANCIAL", CBool(rwUser("ENRPTFINANCIAL")))
        ReportsRights.Add("ENRPTPATIENT", CBool(rwUser("ENRPTPATIENT")))
        ReportsRights.Add("ENRPTSCH", CBool(rwUser("ENRPTSCH")))

        User = DM.GetScu(IdUser)

        ' The radio buttons are set from the stored flag without calling the click handlers, so
        ' the per-provider selections are left as they were loaded.
        If User.ItemLast.IsAllProviders Then
            RbAllProviders.Checked = True
            RbSelectedProviders.Checked = False
        Else
            RbAllProviders.Checked = False
            RbSelectedProviders.Checked = True
        End If

        IsLoaded = True
        Return True
    End Function

    ''' <summary>
    ''' The grid shows User.ItemLast.Providers, the same list that RbAllProviders_Click marks and
    ''' CheckData inspects, so it needs the User that LoadData set.
    ''' </summary>
    Private Sub GridInit()

        Cursor = Cursors.WaitCursor
        Grid1.ClearAll()
        Grid1.AddColumnId("ID")
        ' Only the selection column can be edited; code and names are display only.
        Grid1.AddColumnCheck("ISSELECTED", "Select", 50, bsGrid.ColMode.ReadAndEdit)
        Grid1.AddColumnText("CODE", "Code", 70)
        Grid1.AddColumnText("LASTNAME", "Last Name")
        Grid1.AddColumnText("FIRSTNAME", "First Name")

        Grid1.DataSource = User.ItemLast.Providers
        Grid1.Run(False)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns False at the first failing check, after a message and a focus move. The checks are,
    ''' in order: a duplicate login, then empty required fields, then an empty provider selection.
    ''' </summary>
    Private Function CheckData() As Boolean
        Dim View As DataView
        Dim UserId As String
        Dim sMessage As String

        View = DM.Users.GetDataView

        For nI As Integer = 0 To View.Count - 1
            ' Login IDs are compared trimmed and case-insensitively, skipping the row being
            ' edited, so " jsmith" clashes with another user's "JSmith" but not with this user's
            ' own ID.
            If Not View.Item(nI).Item("ID").Equals(rwUser("ID")) AndAlso View.Item(nI).Item("LOGINID").ToString.Trim.ToUpper = TxLoginId.Text.Trim.ToUpper Then
                MsgBox("User ID " & Trim(TxLoginId.Text) & "  already exist, please enter another", CStl(MsgBoxStyle.Exclamation), "Save New User")
                TxLoginId.Focus()
                Return False
            End If
        Next

        ' UserId collects the names of empty required fields as a comma-separated list; for
        ' example, an empty Last Name and Login ID give "Last Name, User Id".
        UserId = ""

        If Trim(TxLastName.Text) = "" Then
            AddErrorField(UserId, "Last Name")
        End If

        If Trim(TxFirstName.Text) = "" Then
            AddErrorField(UserId, "First Name")
        End If

        If Trim(TxLoginId.Text) = "" Then
            AddErrorField(UserId, "User Id")
        End If

        If UserId.Length > 0 Then
            MessageBox.Show("You left following fields empty: " & UserId & "." & Chr(13) &
                            " Please fill them in before saving user data.", C_MED, MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)

            TxLastName.Focus()
            Return False
        End If

        ' In selected-providers mode with nothing ticked, the user must confirm. DefaultButton2
        ' makes No the default, so pressing Enter cancels the save.
        If RbSelectedProviders.Checked Then
            If Not User.ItemLast.Providers.IsSomeSelected() Then
                sMessage = "Are you sure you want unselect all Providers?" & Chr(13) & "User will not see any Provider."
                If MsgBox(sMessage, CStl(MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2), "Save User") <> MsgBoxResult.Yes Then
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Writes the controls into rwUser and saves the row, then saves the provider settings, then
    ''' sets the customization flag. A failure after the row save returns False while the earlier
    ''' steps stay saved.
    ''' </summary>
    Private Function SaveData() As Boolean
        rwUser("LASTNAME") = TxLastName.Text
        rwUser("FIRSTNAME") = TxFirstName.Text
        rwUser("MIDDLENAME") = TxMiddleName.Text
        rwUser("LOGINID") = TxLoginId.Text
        rwUser("LOGINPASS") = TxPassword.Text
        ' Every saved user is stored with login enabled.
        rwUser("ENLOGIN") = True
        rwUser("ENSUPER") = ChSuperUser.Checked
        rwUser("ENSECURITY") = ChEnSecurity.Checked
        rwUser("ENSTATEMENTS") = ChEnStatements.Checked

        rwUser("ENCLAIM") = ChClaim.Checked
        rwUser("ENCLAIMEDIT") = ChClaimEdit.Checked
        rwUser("ENCLAIMDELETE") = ChClaimDel.Checked

        rwUser("ENSCH") = ChSch.Checked
        rwUser("ENSCHEDIT") = ChSchEdit.Checked
        rwUser("ENSCHDELETE") = ChSchDel.Checked

        rwUser("ENPATIENT") = ChPat.Checked
        rwUser("ENPATIENTEDIT") = ChPatEdit.Checked
        rwUser("ENPATIENTDELETE") = ChPatDel.Checked

        rwUser("ENPAYNADJ") = ChPay.Checked
        rwUser("ENPAYNADJEDIT") = ChPayEdit.Checked
        rwUser("ENPAYNADJDELETE") = ChPayDel.Checked

        rwUser("ENSETUP") = ChSetup.Checked

        rwUser("ENREPORT") = ChEnReport.Checked
        ' CBool of a key missing from the Hashtable gets Nothing, which converts to False.
        rwUser("ENRPTCLAIM") = CBool(ReportsRights.Item("ENRPTCLAIM"))
        rwUser("ENRPTLIST") = CBool(ReportsRights.Item("ENRPTLIST"))
        rwUser("ENRPTFINANCIAL") = CBool(ReportsRights.Item("ENRPTFINANCIAL"))
        rwUser("ENRPTPATIENT") = CBool(ReportsRights.Item("ENRPTPATIENT"))
        rwUser("ENRPTSCH") = CBool(ReportsRights.Item("ENRPTSCH"))

        rwUser("ENRCM") = ChRCM.Checked

        DM.Users.UpdateUserInfoField(rwUser)
        DM.Users.SaveRowById(rwUser, IdUser)

        ' For a new user, the ID is read from the row after SaveRowById so the provider settings
        ' are saved under that user.
        If (IdUser = 0) Then
            IdUser = CInt(rwUser("ID"))
            User.ItemLast.IdUser = IdUser
        End If

        If RbAllProviders.Checked Then
            User.ItemLast.IsAllProviders = True
        Else
            User.ItemLast.IsAllProviders = False
        End If

        If Not DM.SaveScu(User) Then
            Return False
        End If

        ' Reached only after both the row and the provider settings are saved, so the message
        ' tells the user the data was kept even though the form stays open.
        If Not SamplePracticeGuard.MarkSecurityCustomized() Then
            MsgBox("User security was saved, but the security customization flag could not be updated. Please contact support before relying on automatic evaluation login.", MsgBoxStyle.Exclamation, C_MED)
            Return False
        End If

        ' Refreshes the user list elsewhere in the application only after every save step has
        ' succeeded.
        RF.RefreshData(RF.C_Users)
        Return True
    End Function

    ''' <summary>
    ''' Appends sAdd to the comma-separated list in sMessage; the first entry is stored as is, and
    ''' later ones are trimmed.
    ''' </summary>
    Private Sub AddErrorField(ByRef sMessage As String, ByRef sAdd As String)
        If sMessage.Length = 0 Then
            sMessage = sAdd
        Else
            sMessage = sMessage & ", " & sAdd.Trim
        End If
    End Sub

    ''' <summary>
    ''' Anchors the buttons and the corner image to the bottom-right, stretches the three sections
    ''' to the client width less 10, and gives Bx3 the height that remains. For example, a height of
    ''' 735 with Bx1 at 86 and Bx2 at 230 gives Bx3 735 - 86 - 230 - 50 = 369, and the grid 299.
    ''' </summary>
    Public Overrides Sub RePos()
        Dim nTop As Integer
        SuspendLayout()
        ' Buttons sit 3 pixels above the bottom edge, and Save is placed 5 pixels to the left of
        ' Cancel.
        nTop = ClientSize.Height - BtCancel.Height - 3

        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        BtCancel.Left = ClientSize.Width - BtCancel.Width - 5
        BtCancel.Top = nTop

        BtSave.Left = ClientSize.Width - BtCancel.Width - BtSave.Width - 10
        BtSave.Top = nTop

        Bx1.Left = 5
        Bx1.Width = ClientSize.Width - 10

        Bx2.Left = 5
        Bx2.Width = ClientSize.Width - 10

        Bx3.Left = 5
        Bx3.Width = ClientSize.Width - 10

        Bx3.Height = ClientSize.Height - Bx1.Height - Bx2.Height - 50

        Grid1.Width = Bx3.Width - 20
        Grid1.Height = Bx3.Height - 70
        ResumeLayout(False)
    End Sub

    Private Sub Form_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        RePos()
    End Sub

    ''' <summary>
    ''' Clears the report-rights table when the window handle is destroyed, whichever way the form
    ''' was closed.
    ''' </summary>
    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleDestroyed
        ReportsRights.Clear()
    End Sub

End Class
