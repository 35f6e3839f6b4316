' Builds, in code, a Windows Forms screen for managing permission templates, showing and applying
' them to users, and importing users from a CSV file. EnterpriseUserSetupManager does all storage
' and rule checks. The form reads templates and users from it, edits one template through
' permission check boxes and provider access controls, and hands the collected selections back to
' save, duplicate, delete, apply or import them. A user counts as matching a template only when
' every field in EnterpriseUserSetupManager.PermissionFields has the same value, so this form
' derives assignments rather than storing them. CurrentTemplateId is the shared editor state,
' where 0 means a new template, and several Boolean flags stop event handlers from reacting while
' code itself changes controls.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Data
Imports System.IO

''' <summary>
''' Every control is placed at fixed pixel bounds in BuildLayout. Data is first loaded in the Load
''' handler, after the access check.
''' </summary>
Friend Class FrEnterpriseUserSetup

    ''' <summary>
    ''' Maps each permission field name to its check box. AddPermissionGroup fills it, and
    ''' SetPermissionChecked and IsPermissionChecked read it. A field with no box reads as
    ''' unchecked, and setting it is ignored.
    ''' </summary>
    Private ReadOnly PermissionBoxes As New Dictionary(Of String, CheckBox)
    ''' <summary>
    ''' ID of the template loaded into the editor, or 0 for a new, unsaved template. Save passes it
    ''' to SaveTemplate, so 0 creates a template and a positive ID overwrites that one.
    ''' </summary>
    Private CurrentTemplateId As Integer = 0
    ''' <summary>
    ''' Set while code checks or unchecks permission boxes, so PermissionBox_CheckedChanged does not
    ''' rerun the super user and warning logic once per box.
    ''' </summary>
    Private UpdatingPermissions As Boolean = False
    ''' <summary>
    ''' Set while SetProviderSelections or the All Providers handler change the radio buttons or
    ''' provider checks, so ProviderAccessOption_CheckedChanged ignores those changes.
    ''' </summary>
    Private UpdatingProviderAccess As Boolean = False
    ''' <summary>
    ''' Set around SetItemChecked calls made by code. This stops ClUsers_ItemCheck from treating
    ''' them as clicks, which would re-enter the Shift range logic and move LastUserCheckIndex.
    ''' </summary>
    Private UpdatingUserChecks As Boolean = False
    ''' <summary>
    ''' True while the checkable user list replaces the read-only assigned users list. The template
    ''' list handler uses it to warn before discarding checked users.
    ''' </summary>
    Private EditingAssignments As Boolean = False
    ''' <summary>
    ''' Set by SelectTemplateById so that restoring the list selection in code does not reload the
    ''' template.
    ''' </summary>
    Private SuppressingTemplateSelectionChange As Boolean = False
    ''' <summary>
    ''' Index of the last clicked user item, which anchors a Shift-click range. It is reset to -1
    ''' whenever ClUsers is rebuilt, because old indexes no longer point at the same users.
    ''' </summary>
    Private LastUserCheckIndex As Integer = -1
    ''' <summary>
    ''' Rows from the last CSV preview. The grid's BindingList wraps this same list, so edits made
    ''' in the grid change these row objects, and ImportUsers later receives them.
    ''' </summary>
    Private ImportRows As New List(Of EnterpriseUserSetupManager.CsvImportRow)

    ''' <summary>
    ''' Only creates and wires controls here. Data access waits for Load, so the form can close
    ''' before touching any data if the user lacks the right.
    ''' </summary>
    Public Sub New()
        Text = "Enterprise User Setup"
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Drawing.Size(1180, 820)
        MinimizeBox = False
        MaximizeBox = True

        ' BuildLayout has to run before Load, because the Load handler and every refresh method
        ' work on the controls it places.
        BuildLayout()
        AddHandler Load, AddressOf FrEnterpriseUserSetup_Load
    End Sub

    ''' <summary>
    ''' Lays out three group boxes: templates at the top left, assignments at the top right and the
    ''' CSV import across the bottom. Handlers are wired as each control is added. The assignment
    ''' box stacks two sets of controls on the same bounds, and SetAssignmentEditMode shows only one
    ''' set at a time.
    ''' </summary>
    Private Sub BuildLayout()
        LbUsage.SetBounds(12, 10, 900, 24)
        LbUsage.Font = New System.Drawing.Font(LbUsage.Font, FontStyle.Bold)
        Controls.Add(LbUsage)

        Dim GbTemplate As New GroupBox()
        GbTemplate.Text = "Permission Templates"
        GbTemplate.SetBounds(12, 40, 760, 430)
        Controls.Add(GbTemplate)

        LbTemplates.SetBounds(12, 24, 180, 320)
        GbTemplate.Controls.Add(LbTemplates)
        AddHandler LbTemplates.SelectedIndexChanged, AddressOf LbTemplates_SelectedIndexChanged

        LbTemplateMode.Font = New System.Drawing.Font(LbTemplateMode.Font, FontStyle.Bold)
        LbTemplateMode.SetBounds(205, 24, 535, 20)
        GbTemplate.Controls.Add(LbTemplateMode)

        Dim LbNameTitle As New Label()
        LbNameTitle.Text = "Name:"
        LbNameTitle.SetBounds(205, 52, 80, 20)
        GbTemplate.Controls.Add(LbNameTitle)

        TxTemplateName.SetBounds(290, 50, 450, 20)
        GbTemplate.Controls.Add(TxTemplateName)

        Dim LbDescriptionTitle As New Label()
        LbDescriptionTitle.Text = "Description:"
        LbDescriptionTitle.SetBounds(205, 80, 80, 20)
        GbTemplate.Controls.Add(LbDescriptionTitle)

        TxTemplateDescription.SetBounds(290, 78, 450, 20)
        GbTemplate.Controls.Add(TxTemplateDescription)

        TemplateTabs.SetBounds(205, 108, 535, 230)
        PermissionTab.Text = "Permissions"
        ProviderAccessTab.Text = "Provider Access"
        TemplateTabs.TabPages.Add(PermissionTab)
        TemplateTabs.TabPages.Add(ProviderAccessTab)
        GbTemplate.Controls.Add(TemplateTabs)

        PermissionPanel.SetBounds(6, 6, 515, 190)
        PermissionPanel.AutoScroll = True
        PermissionPanel.WrapContents = True
        PermissionPanel.FlowDirection = FlowDirection.LeftToRight
        PermissionTab.Controls.Add(PermissionPanel)
        ' PermissionBoxes must be filled here, before any template is loaded or saved, or every
        ' permission would read as unchecked.
        BuildPermissionChecklist()
        BuildProviderAccessControls()

        LbSuperUserNote.Text = "Super User grants all permissions."
        LbSuperUserNote.ForeColor = System.Drawing.Color.DarkBlue
        LbSuperUserNote.SetBounds(205, 342, 535, 20)
        LbSuperUserNote.Visible = False
        GbTemplate.Controls.Add(LbSuperUserNote)

        LbTemplateWarning.ForeColor = System.Drawing.Color.DarkRed
        LbTemplateWarning.SetBounds(205, 364, 535, 20)
        GbTemplate.Controls.Add(LbTemplateWarning)

        BtNewTemplate.Text = "New Template"
        BtNewTemplate.SetBounds(12, 390, 110, 24)
        GbTemplate.Controls.Add(BtNewTemplate)
        AddHandler BtNewTemplate.Click, AddressOf BtNewTemplate_Click

        BtSaveTemplate.Text = "Save Changes"
        BtSaveTemplate.SetBounds(130, 390, 110, 24)
        GbTemplate.Controls.Add(BtSaveTemplate)
        AddHandler BtSaveTemplate.Click, AddressOf BtSaveTemplate_Click

        BtDuplicateTemplate.Text = "Duplicate Template"
        BtDuplicateTemplate.SetBounds(248, 390, 130, 24)
        GbTemplate.Controls.Add(BtDuplicateTemplate)
        AddHandler BtDuplicateTemplate.Click, AddressOf BtDuplicateTemplate_Click

        BtDeleteTemplate.Text = "Delete Template"
        BtDeleteTemplate.SetBounds(386, 390, 120, 24)
        GbTemplate.Controls.Add(BtDeleteTemplate)
        AddHandler BtDeleteTemplate.Click, AddressOf BtDeleteTemplate_Click

        Dim GbAssignments As New GroupBox()
        GbAssignments.Text = "Template Assignments"
        GbAssignments.SetBounds(785, 40, 380, 430)
        Controls.Add(GbAssignments)

        ' LbAssignmentSummary and LbAssignedUsers form the read view. LbAssignmentEditNote and
        ' ClUsers below take the same bounds for the edit view.
        LbAssignmentSummary.SetBounds(12, 24, 355, 20)
        GbAssignments.Controls.Add(LbAssignmentSummary)

        LbAssignedUsers.SetBounds(12, 50, 355, 324)
        GbAssignments.Controls.Add(LbAssignedUsers)

        BtEditAssignments.Text = "Assign Template to Users"
        BtEditAssignments.SetBounds(12, 390, 150, 24)
        GbAssignments.Controls.Add(BtEditAssignments)
        AddHandler BtEditAssignments.Click, AddressOf BtEditAssignments_Click

        BtCancelAssignmentEdit.Text = "Cancel"
        BtCancelAssignmentEdit.SetBounds(283, 390, 85, 24)
        GbAssignments.Controls.Add(BtCancelAssignmentEdit)
        AddHandler BtCancelAssignmentEdit.Click, AddressOf BtCancelAssignmentEdit_Click

        LbAssignmentEditNote.SetBounds(12, 24, 355, 20)
        GbAssignments.Controls.Add(LbAssignmentEditNote)

        ' CheckOnClick lets one click toggle an item, so Shift-click ranges in ClUsers_ItemCheck
        ' follow single clicks.
        ClUsers.CheckOnClick = True
        ClUsers.SetBounds(12, 50, 355, 324)
        GbAssignments.Controls.Add(ClUsers)
        AddHandler ClUsers.ItemCheck, AddressOf ClUsers_ItemCheck

        BtSelectAllUsers.Text = "Select All"
        BtSelectAllUsers.SetBounds(12, 390, 85, 24)
        GbAssignments.Controls.Add(BtSelectAllUsers)
        AddHandler BtSelectAllUsers.Click, AddressOf BtSelectAllUsers_Click

        BtApplyTemplate.Text = "Apply to Checked Users"
        BtApplyTemplate.SetBounds(105, 390, 170, 24)
        GbAssignments.Controls.Add(BtApplyTemplate)
        AddHandler BtApplyTemplate.Click, AddressOf BtApplyTemplate_Click

        Dim GbImport As New GroupBox()
        GbImport.Text = "CSV Import Preview"
        GbImport.SetBounds(12, 485, 1153, 300)
        Controls.Add(GbImport)

        BtLoadCsv.Text = "Load CSV"
        BtLoadCsv.SetBounds(12, 24, 90, 24)
        GbImport.Controls.Add(BtLoadCsv)
        AddHandler BtLoadCsv.Click, AddressOf BtLoadCsv_Click

        BtDownloadCsvTemplate.Text = "Download CSV Template"
        BtDownloadCsvTemplate.SetBounds(112, 24, 155, 24)
        GbImport.Controls.Add(BtDownloadCsvTemplate)
        AddHandler BtDownloadCsvTemplate.Click, AddressOf BtDownloadCsvTemplate_Click

        BtImportHelp.Text = "Import Help"
        BtImportHelp.SetBounds(277, 24, 95, 24)
        GbImport.Controls.Add(BtImportHelp)
        AddHandler BtImportHelp.Click, AddressOf BtImportHelp_Click

        BtSaveImport.Text = "Create Users from CSV"
        BtSaveImport.SetBounds(382, 24, 150, 24)
        GbImport.Controls.Add(BtSaveImport)
        AddHandler BtSaveImport.Click, AddressOf BtSaveImport_Click

        ' DropDownList limits the choice to template names loaded by ConfigureImportPreviewGrid.
        CmImportTemplate.DropDownStyle = ComboBoxStyle.DropDownList
        CmImportTemplate.SetBounds(545, 24, 170, 24)
        GbImport.Controls.Add(CmImportTemplate)

        BtApplyImportTemplate.Text = "Apply Template to Selected Rows"
        BtApplyImportTemplate.SetBounds(725, 24, 190, 24)
        GbImport.Controls.Add(BtApplyImportTemplate)
        AddHandler BtApplyImportTemplate.Click, AddressOf BtApplyImportTemplate_Click

        LbImportStatus.SetBounds(12, 54, 1125, 20)
        GbImport.Controls.Add(LbImportStatus)

        ' Rows cannot be added or deleted, so grid rows stay one-to-one with ImportRows. The grid
        ' itself is editable, but ConfigureImportPreviewGrid makes every column except Template
        ' read-only.
        GridPreview.AllowUserToAddRows = False
        GridPreview.AllowUserToDeleteRows = False
        GridPreview.ReadOnly = False
        GridPreview.MultiSelect = True
        GridPreview.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        GridPreview.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        GridPreview.SetBounds(12, 78, 1125, 200)
        GbImport.Controls.Add(GridPreview)
        AddHandler GridPreview.CellValueChanged, AddressOf GridPreview_CellValueChanged
        ' This is paired with CellValueChanged so that a template picked from a combo cell is
        ' committed and re-evaluated at once.
        AddHandler GridPreview.CurrentCellDirtyStateChanged, AddressOf GridPreview_CurrentCellDirtyStateChanged
        AddHandler GridPreview.DataError, AddressOf GridPreview_DataError
    End Sub

    ''' <summary>
    ''' Clears the panel and dictionary first, so a second call does not leave duplicate boxes or
    ''' stale dictionary entries. The group order here sets the flow order in the panel.
    ''' </summary>
    Private Sub BuildPermissionChecklist()
        PermissionPanel.Controls.Clear()
        PermissionBoxes.Clear()

        AddPermissionGroup("Administration", {"ENSUPER", "ENSECURITY", "ENSETUP"})
        AddPermissionGroup("Claims", {"ENCLAIM", "ENCLAIMEDIT", "ENCLAIMDELETE"})
        AddPermissionGroup("Patients", {"ENPATIENT", "ENPATIENTEDIT", "ENPATIENTDELETE"})
        AddPermissionGroup("Scheduler", {"ENSCH", "ENSCHEDIT", "ENSCHDELETE"})
        AddPermissionGroup("Payments", {"ENPAYNADJ", "ENPAYNADJEDIT", "ENPAYNADJDELETE"})
        AddPermissionGroup("Reports", {"ENREPORT", "ENRPTCLAIM", "ENRPTLIST", "ENRPTFINANCIAL", "ENRPTPATIENT", "ENRPTSCH"})
        AddPermissionGroup("RCM / Action Center", {"ENRCM"})
        AddPermissionGroup("Other", {"ENLOGIN", "ENSTATEMENTS"})
    End Sub

    ''' <summary>
    ''' Group height is 24 plus 22 per box. For Reports, with 6 fields, that is 24 + 132 = 156 px.
    ''' Boxes start at y = 18 and step by 22, so the last one sits at 128 and ends at 148, inside
    ''' the group.
    ''' </summary>
    Private Sub AddPermissionGroup(groupName As String, fieldNames() As String)
        Dim group As New GroupBox()
        group.Text = groupName
        group.Width = 165
        group.Height = 24 + (fieldNames.Length * 22)
        group.Margin = New Padding(0, 0, 10, 8)

        Dim y As Integer = 18
        For Each fieldName In fieldNames
            Dim _c As New CheckBox()
            _c.Text = GetPermissionLabel(fieldName)
            ' The Tag keeps the field name so PermissionBox_CheckedChanged can tell when the Super
            ' User box changed.
            _c.Tag = fieldName
            _c.SetBounds(8, y, 150, 20)
            group.Controls.Add(_c)
            ' The indexer replaces an existing entry, so a field name listed twice keeps only its
            ' last box in the dictionary.
            PermissionBoxes(fieldName) = _c

            AddHandler _c.CheckedChanged, AddressOf PermissionBox_CheckedChanged

            y += 22
        Next

        PermissionPanel.Controls.Add(group)
    End Sub

    ''' <summary>
    ''' Both radio buttons sit on the same tab page, so WinForms keeps them mutually exclusive.
    ''' UpdateProviderAccessState enables ClProviders only in Selected Providers mode.
    ''' </summary>
    Private Sub BuildProviderAccessControls()
        RbAllProviders.Text = "All Providers"
        RbAllProviders.SetBounds(12, 12, 140, 20)
        ProviderAccessTab.Controls.Add(RbAllProviders)
        AddHandler RbAllProviders.CheckedChanged, AddressOf ProviderAccessOption_CheckedChanged

        RbSelectedProviders.Text = "Selected Providers"
        RbSelectedProviders.SetBounds(160, 12, 160, 20)
        ProviderAccessTab.Controls.Add(RbSelectedProviders)
        AddHandler RbSelectedProviders.CheckedChanged, AddressOf ProviderAccessOption_CheckedChanged

        ClProviders.CheckOnClick = True
        ClProviders.SetBounds(12, 42, 505, 150)
        ProviderAccessTab.Controls.Add(ClProviders)
    End Sub

    ''' <summary>
    ''' Called once on Load, before RefreshAll, so provider items already exist when
    ''' SetProviderSelections checks them for a template. Items are added unchecked, and the
    ''' template's provider access sets the checks later.
    ''' </summary>
    Private Sub RefreshProviderList()
        ClProviders.Items.Clear()

        ' If GetScu(0) or its ItemLast is Nothing, the provider list stays empty.
        Dim scu As arScu = Main.DM.GetScu(0)
        If scu Is Nothing OrElse scu.ItemLast Is Nothing Then
            Return
        End If

        For i = 0 To scu.ItemLast.Providers.Count - 1
            Dim _provider As arProviders.drProvider = scu.ItemLast.Providers(i)
            ClProviders.Items.Add(New ProviderListItem(_provider.Id, GetProviderDisplayName(_provider)), False)
        Next
    End Sub

    ''' <summary>
    ''' Uses the trimmed code and name. Code "X1" with name "North" gives "X1 - North", and code
    ''' "X1" with a blank name gives "X1". When both are blank, a provider with Id 12 gives
    ''' "Provider 12".
    ''' </summary>
    Private Function GetProviderDisplayName(provider As arProviders.drProvider) As String
        Dim _code As String = provider.Code.Trim()
        Dim _name As String = provider.FullName.Trim()

        If _code <> "" AndAlso _name <> "" Then Return _code & " - " & _name
        If _code <> "" Then Return _code
        If _name <> "" Then Return _name

        Return "Provider " & provider.Id.ToString()
    End Function

    ''' <summary>
    ''' An unknown field name falls back to itself, so a field with no case here still gets a box
    ''' labelled with its raw name.
    ''' </summary>
    Private Function GetPermissionLabel(fieldName As String) As String
        Select Case fieldName
            Case "ENCLAIM" : Return "Claims"
            Case "ENCLAIMEDIT" : Return "Edit Claims"
            Case "ENCLAIMDELETE" : Return "Delete Claims"
            Case "ENPATIENT" : Return "Patients"
            Case "ENPATIENTEDIT" : Return "Edit Patients"
            Case "ENPATIENTDELETE" : Return "Delete Patients"
            Case "ENPAYNADJ" : Return "Payments"
            Case "ENPAYNADJEDIT" : Return "Edit Payments"
            Case "ENPAYNADJDELETE" : Return "Delete Payments"
            Case "ENREPORT" : Return "Reports"
            Case "ENRPTCLAIM" : Return "Claim Reports"
            Case "ENRPTLIST" : Return "List Reports"
            Case "ENRPTFINANCIAL" : Return "Financial Reports"
            Case "ENRPTPATIENT" : Return "Patient Reports"
            Case "ENRPTSCH" : Return "Schedule Reports"
            Case "ENSCH" : Return "Scheduler"
            Case "ENSCHEDIT" : Return "Edit Scheduler"
            Case "ENSCHDELETE" : Return "Delete Scheduler"
            Case "ENSECURITY" : Return "Security / User Setup"
            Case "ENSUPER" : Return "Super User"
            Case "ENLOGIN" : Return "Login Access"
            Case "ENSTATEMENTS" : Return "Statements"
            Case "ENSETUP" : Return "Setup"
            Case "ENRCM" : Return "RCM / Action Center"
            Case Else : Return fieldName
        End Select
    End Function

    Private Sub FrEnterpriseUserSetup_Load(sender As Object, e As EventArgs)
        ' The ENSECURITY right must grant CanAccess. Otherwise the form closes inside Load and
        ' returns before any template or user data is queried.
        If Not Main.SC.GetRight("ENSECURITY").CanAccess Then
            MessageBox.Show("You do not have permission to access Enterprise User Setup.",
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            Close()
            Return
        End If

        ' The template table is ensured before any template query that the following refreshes
        ' make.
        EnterpriseUserSetupManager.EnsureTemplateTable()
        RefreshProviderList()

        RefreshAll()
    End Sub

    ''' <summary>
    ''' Order matters. RefreshTemplates may reselect and reload the current template before the
    ''' assignment and mode labels are refreshed. SetAssignmentEditMode(False) only hides the edit
    ''' controls, while RefreshUsers has already rebuilt ClUsers.
    ''' </summary>
    Private Sub RefreshAll()
        RefreshUsage()
        RefreshTemplates()
        RefreshUsers()
        RefreshTemplateAssignments()
        SetAssignmentEditMode(False)
        UpdateTemplateMode()
        RefreshTemplateWarning()
    End Sub

    ''' <summary>
    ''' Three counts come from the manager. The fourth is computed here by comparing every user with
    ''' every template, so each refresh queries users and templates again.
    ''' </summary>
    Private Sub RefreshUsage()
        Dim assignedUsers As Integer = EnterpriseUserSetupManager.GetAssignedUsers()
        Dim licensedSeats As Integer = EnterpriseUserSetupManager.GetLicensedSeats()
        Dim availableSeats As Integer = EnterpriseUserSetupManager.GetAvailableSeats()
        Dim unassignedTemplateUsers As Integer = GetUnassignedTemplateUserCount()
        LbUsage.Text = String.Format("Assigned Users {0} / Licensed Seats {1} / Available Seats {2} / Unassigned to Template {3}",
                                      assignedUsers,
                                      licensedSeats,
                                      availableSeats,
                                      unassignedTemplateUsers)
    End Sub

    ''' <summary>
    ''' Remembers CurrentTemplateId and reselects its item after the rebuild. Setting SelectedItem
    ''' raises SelectedIndexChanged, which reloads that template into the editor from stored values.
    ''' If the ID is 0 or no longer listed, nothing is selected.
    ''' </summary>
    Private Sub RefreshTemplates()
        Dim oldTemplateId As Integer = CurrentTemplateId
        LbTemplates.Items.Clear()

        Dim tblTemplate As DataTable = EnterpriseUserSetupManager.GetTemplates()

        If tblTemplate IsNot Nothing Then
            For Each row As DataRow In tblTemplate.Rows
                Dim _listItem As New TemplateListItem(CInt(row("ID")), row("NAME").ToString())
                LbTemplates.Items.Add(_listItem)

                If _listItem.Id = oldTemplateId Then
                    LbTemplates.SelectedItem = _listItem
                End If
            Next
        End If

        ' Rebuilds the import grid's template choices so that templates just added, renamed or
        ' deleted show up in the preview.
        If ImportRows IsNot Nothing AndAlso ImportRows.Count > 0 Then
            ConfigureImportPreviewGrid()
        End If

        RefreshTemplateAssignments()
    End Sub

    ''' <summary>
    ''' Fills ClUsers with every user, unchecked, as "LOGINID - LAST, FIRST".
    ''' RefreshAssignmentEditUsers replaces this content whenever edit mode opens.
    ''' </summary>
    Private Sub RefreshUsers()
        ClUsers.Items.Clear()
        LastUserCheckIndex = -1

        Dim tblUser As DataView = EnterpriseUserSetupManager.GetUsers()

        For i = 0 To tblUser.Count - 1
            Dim _dataRowView As DataRowView = tblUser.Item(i)
            Dim userId As Integer = CInt(_dataRowView("ID"))
            Dim loginId As String = _dataRowView("LOGINID").ToString().Trim()
            ' Trimming spaces and commas removes the separator when a part is missing. LASTNAME
            ' "X" with a blank FIRSTNAME gives "X, ", which becomes "X". If both are blank, ", "
            ' becomes "", and only the login ID is shown.
            Dim displayName As String = (_dataRowView("LASTNAME").ToString().Trim() & ", " & _dataRowView("FIRSTNAME").ToString().Trim()).Trim(" "c, ","c)

            If displayName <> "" Then loginId &= " - " & displayName

            ClUsers.Items.Add(New UserListItem(userId, loginId), False)
        Next
    End Sub

    ''' <summary>
    ''' Builds the edit list for the current template. Users matching it come pre-checked, users
    ''' matching only another template are hidden and counted, and users matching none appear
    ''' unchecked. Example: of 10 users, 3 match this template and 2 match only others, so 8 items
    ''' appear, 3 of them checked, and the note reports 2 hidden.
    ''' </summary>
    Private Sub RefreshAssignmentEditUsers()
        ClUsers.Items.Clear()
        LastUserCheckIndex = -1

        Dim hiddenAssignedCount As Integer = 0
        Dim currentTemplate As DataRow = Nothing

        If CurrentTemplateId > 0 Then
            currentTemplate = EnterpriseUserSetupManager.GetTemplate(CurrentTemplateId)
        End If

        Dim tblUser As DataView = EnterpriseUserSetupManager.GetUsers()
        Dim tblTemplate As DataTable = EnterpriseUserSetupManager.GetTemplates()

        For i = 0 To tblUser.Count - 1
            Dim _dataRowView As DataRowView = tblUser.Item(i)
            ' If there is no current template row, no user counts as matching it, so every user
            ' who matches any template is hidden.
            Dim matchesCurrentTemplate As Boolean = currentTemplate IsNot Nothing AndAlso UserMatchesTemplate(_dataRowView, currentTemplate)
            Dim matchesOtherTemplate As Boolean = UserMatchesOtherTemplate(_dataRowView, tblTemplate, CurrentTemplateId)

            ' A user who matches both this template and another one, because the two hold
            ' identical permissions, is shown checked rather than hidden.
            If matchesOtherTemplate AndAlso Not matchesCurrentTemplate Then
                hiddenAssignedCount += 1
                Continue For
            End If

            Dim userId As Integer = CInt(_dataRowView("ID"))
            ClUsers.Items.Add(New UserListItem(userId, GetUserDisplayName(_dataRowView)), matchesCurrentTemplate)
        Next

        If hiddenAssignedCount > 0 Then
            LbAssignmentEditNote.Text = hiddenAssignedCount.ToString() & " user(s) already match another template and are hidden."
        Else
            LbAssignmentEditNote.Text = "Checked users already match this template."
        End If
    End Sub

    ''' <summary>
    ''' Returns True at the first template, other than the excluded ID, whose permissions all equal
    ''' the user's. It returns False when the table is Nothing or has no other rows.
    ''' </summary>
    Private Function UserMatchesOtherTemplate(userRow As DataRowView,
                                             templates As DataTable,
                                             excludedTemplateId As Integer) As Boolean
        If templates Is Nothing Then
            Return False
        End If

        For Each template As DataRow In templates.Rows
            ' The Columns.Contains guard means that a table without an ID column excludes no row.
            If template.Table.Columns.Contains("ID") AndAlso CInt(template("ID")) = excludedTemplateId Then
                Continue For
            End If

            If UserMatchesTemplate(userRow, template) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Counts users whose permission fields equal no template row. With no templates, whether the
    ''' table is Nothing or empty, every user counts as unassigned.
    ''' </summary>
    Private Function GetUnassignedTemplateUserCount() As Integer
        Dim result As Integer = 0
        Dim tblUser As DataView = EnterpriseUserSetupManager.GetUsers()
        Dim tblTemplate As DataTable = EnterpriseUserSetupManager.GetTemplates()

        For i = 0 To tblUser.Count - 1
            If Not UserMatchesAnyTemplate(tblUser.Item(i), tblTemplate) Then
                result += 1
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Same as UserMatchesOtherTemplate without exclusion. It stops at the first matching template
    ''' row.
    ''' </summary>
    Private Function UserMatchesAnyTemplate(userRow As DataRowView, templates As DataTable) As Boolean
        If templates Is Nothing Then
            Return False
        End If

        For Each template As DataRow In templates.Rows
            If UserMatchesTemplate(userRow, template) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Lists users whose every permission field equals the template's, which is why the summary
    ''' says "match" rather than "assigned". When no template is selected, or its row is not found,
    ''' the list stays empty and a prompt is shown.
    ''' </summary>
    Private Sub RefreshTemplateAssignments()
        LbAssignedUsers.Items.Clear()

        If CurrentTemplateId = 0 Then
            LbAssignmentSummary.Text = "Select a template to view assigned users."
            Return
        End If

        Dim templateRow As DataRow = EnterpriseUserSetupManager.GetTemplate(CurrentTemplateId)
        If templateRow Is Nothing Then
            LbAssignmentSummary.Text = "Select a template to view assigned users."
            Return
        End If

        Dim assignedCount As Integer = 0
        Dim tblUser As DataView = EnterpriseUserSetupManager.GetUsers()
        For i = 0 To tblUser.Count - 1
            Dim _dataRowView As DataRowView = tblUser.Item(i)

            If UserMatchesTemplate(_dataRowView, templateRow) Then
                assignedCount += 1
                LbAssignedUsers.Items.Add(GetUserDisplayName(_dataRowView))
            End If
        Next

        LbAssignmentSummary.Text = assignedCount.ToString() & " user(s) match this template's rights."
    End Sub

    ''' <summary>
    ''' Compares only the PermissionFields booleans, not provider access. Example: template ENCLAIM
    ''' True and all else False, user ENCLAIM True and ENREPORT True, gives a mismatch at ENREPORT
    ''' and so False. An empty PermissionFields would make every user match every template.
    ''' </summary>
    Private Function UserMatchesTemplate(userRow As DataRowView, template As DataRow) As Boolean
        For Each fieldName In EnterpriseUserSetupManager.PermissionFields
            If GetBool(userRow, fieldName) <> GetBool(template, fieldName) Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' A missing row, a missing column or DBNull all read as False, so a field absent on one side
    ''' equals an explicit False on the other. Any other value goes through CBool, which raises
    ''' InvalidCastException for a value it cannot convert.
    ''' </summary>
    Private Function GetBool(row As DataRowView, fieldName As String) As Boolean
        If row Is Nothing OrElse Not row.Row.Table.Columns.Contains(fieldName) OrElse row(fieldName) Is DBNull.Value Then
            Return False
        End If

        Return CBool(row(fieldName))
    End Function

    ''' <summary>
    ''' DataRow version of the rule above, used for template rows.
    ''' </summary>
    Private Function GetBool(row As DataRow, fieldName As String) As Boolean
        If row Is Nothing OrElse Not row.Table.Columns.Contains(fieldName) OrElse row(fieldName) Is DBNull.Value Then
            Return False
        End If

        Return CBool(row(fieldName))
    End Function

    ''' <summary>
    ''' Same "LOGINID - LAST, FIRST" format and comma trimming as RefreshUsers.
    ''' </summary>
    Private Function GetUserDisplayName(userRow As DataRowView) As String
        Dim displayName As String = userRow("LOGINID").ToString().Trim()
        Dim fullName As String = (userRow("LASTNAME").ToString().Trim() & ", " & userRow("FIRSTNAME").ToString().Trim()).Trim(" "c, ","c)

        If fullName <> "" Then displayName &= " - " & fullName

        Return displayName
    End Function

    ''' <summary>
    ''' Switches between the read view and the edit view that share bounds. Entering edit mode
    ''' rebuilds ClUsers from the current template, so any earlier checks are lost. Leaving it only
    ''' hides the list.
    ''' </summary>
    Private Sub SetAssignmentEditMode(editing As Boolean)
        EditingAssignments = editing

        LbAssignmentSummary.Visible = Not editing
        LbAssignedUsers.Visible = Not editing
        BtEditAssignments.Visible = Not editing
        LbAssignmentEditNote.Visible = editing
        ClUsers.Visible = editing
        BtSelectAllUsers.Visible = editing
        BtApplyTemplate.Visible = editing
        BtCancelAssignmentEdit.Visible = editing

        If editing Then RefreshAssignmentEditUsers()
    End Sub

    Private Sub BtEditAssignments_Click(sender As Object, e As EventArgs)
        ' Editing needs a saved, selected template, because matching is checked against the stored
        ' template row.
        If CurrentTemplateId = 0 Then
            MessageBox.Show("Select a template first.",
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            Return
        End If

        SetAssignmentEditMode(True)
    End Sub

    Private Sub BtCancelAssignmentEdit_Click(sender As Object, e As EventArgs)
        SetAssignmentEditMode(False)
    End Sub

    ''' <summary>
    ''' The flag makes ClUsers_ItemCheck skip every item, so no Shift range runs and
    ''' LastUserCheckIndex stays as it was.
    ''' </summary>
    Private Sub BtSelectAllUsers_Click(sender As Object, e As EventArgs)
        UpdatingUserChecks = True

        For i = 0 To ClUsers.Items.Count - 1
            ClUsers.SetItemChecked(i, True)
        Next

        UpdatingUserChecks = False
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the clicked item changes, so e.NewValue is its new state. With Shift
    ''' held, that state is applied to every item from the anchor to the clicked index, inclusive.
    ''' Example: anchor 2, Shift-click on unchecked item 6 checks items 2 through 6.
    ''' </summary>
    Private Sub ClUsers_ItemCheck(sender As Object, e As ItemCheckEventArgs)
        If UpdatingUserChecks Then Return

        If LastUserCheckIndex >= 0 AndAlso (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            Dim startIndex As Integer = Math.Min(LastUserCheckIndex, e.Index)
            Dim endIndex As Integer = Math.Max(LastUserCheckIndex, e.Index)
            Dim newCheckedValue As Boolean = e.NewValue = CheckState.Checked

            ' SetItemChecked raises ItemCheck again. Without the flag, each nested call would run
            ' its own range and move the anchor.
            UpdatingUserChecks = True

            For i As Integer = startIndex To endIndex
                ClUsers.SetItemChecked(i, newCheckedValue)
            Next

            UpdatingUserChecks = False
        End If

        ' The anchor moves to the clicked item whether or not Shift was held.
        LastUserCheckIndex = e.Index
    End Sub

    ''' <summary>
    ''' When no template row is found, the editor resets to new-template state instead. Otherwise
    ''' the check boxes are set under UpdatingPermissions, and then super user state, warning,
    ''' assignments and mode are refreshed once each, leaving edit mode at the end.
    ''' </summary>
    Private Sub LoadTemplate(templateId As Integer)
        Dim template As DataRow = EnterpriseUserSetupManager.GetTemplate(templateId)
        If template Is Nothing Then
            ClearTemplate()
            Return
        End If

        CurrentTemplateId = templateId
        TxTemplateName.Text = template("NAME").ToString()
        TxTemplateDescription.Text = template("DESCRIPTION").ToString()

        UpdatingPermissions = True

        For Each fieldName In EnterpriseUserSetupManager.PermissionFields
            Dim _n As Boolean = False

            If template.Table.Columns.Contains(fieldName) AndAlso Not template(fieldName) Is DBNull.Value Then
                _n = CBool(template(fieldName))
            End If

            SetPermissionChecked(fieldName, _n)
        Next

        UpdatingPermissions = False
        SetProviderSelections(EnterpriseUserSetupManager.GetTemplateProviderAccess(template))

        UpdateTemplateMode()
        ' Runs after the stored values are applied. A stored Super User template therefore shows
        ' every box checked and disabled, even fields stored False, and saving it again writes
        ' them True.
        UpdateSuperUserState()
        RefreshTemplateWarning()
        RefreshTemplateAssignments()
        SetAssignmentEditMode(False)
    End Sub

    ''' <summary>
    ''' Resets to new-template state: ID 0, blank text, every permission unchecked, and Selected
    ''' Providers with nothing checked. Saving from this state asks for confirmation through
    ''' ConfirmProviderAccessSelection unless providers are chosen.
    ''' </summary>
    Private Sub ClearTemplate()
        CurrentTemplateId = 0
        TxTemplateName.Text = ""
        TxTemplateDescription.Text = ""

        UpdatingPermissions = True

        For Each fieldName In EnterpriseUserSetupManager.PermissionFields
            SetPermissionChecked(fieldName, False)
        Next

        UpdatingPermissions = False
        SetProviderSelections(New EnterpriseUserSetupManager.ProviderAccess() With {.AllProviders = False})

        UpdateTemplateMode()
        UpdateSuperUserState()
        RefreshTemplateWarning()
        RefreshTemplateAssignments()
        SetAssignmentEditMode(False)
    End Sub

    ''' <summary>
    ''' One entry per PermissionFields name. A field without a box reports False.
    ''' </summary>
    Private Function GetPermissionSelections() As Dictionary(Of String, Boolean)
        Dim result As New Dictionary(Of String, Boolean)

        For Each fieldName In EnterpriseUserSetupManager.PermissionFields
            result(fieldName) = IsPermissionChecked(fieldName)
        Next

        Return result
    End Function

    ''' <summary>
    ''' In All Providers mode no IDs are collected, even though every item is shown checked.
    ''' Otherwise the IDs of the checked provider items are returned.
    ''' </summary>
    Private Function GetProviderSelections() As EnterpriseUserSetupManager.ProviderAccess
        Dim result As New EnterpriseUserSetupManager.ProviderAccess() With {
            .AllProviders = RbAllProviders.Checked
        }

        If result.AllProviders Then Return result

        For Each _providerItem As ProviderListItem In ClProviders.CheckedItems.OfType(Of ProviderListItem)()
            result.ProviderIds.Add(_providerItem.Id)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Nothing is treated as a new ProviderAccess. Repeated IDs collapse in the dictionary. An ID
    ''' with no item in ClProviders is not shown, so it is absent from a later
    ''' GetProviderSelections.
    ''' </summary>
    Private Sub SetProviderSelections(providerAccess As EnterpriseUserSetupManager.ProviderAccess)
        If providerAccess Is Nothing Then providerAccess = New EnterpriseUserSetupManager.ProviderAccess()

        Dim _selectedProviderIds As New Dictionary(Of Integer, Boolean)
        For Each _providerId In providerAccess.ProviderIds
            If Not _selectedProviderIds.ContainsKey(_providerId) Then _selectedProviderIds.Add(_providerId, True)
        Next

        UpdatingProviderAccess = True
        ' Both radio buttons are set explicitly under the flag. The enabled state is then updated
        ' once at the end.
        RbAllProviders.Checked = providerAccess.AllProviders
        RbSelectedProviders.Checked = Not providerAccess.AllProviders

        For i = 0 To ClProviders.Items.Count - 1
            Dim _providerItem As ProviderListItem = TryCast(ClProviders.Items(i), ProviderListItem)

            If providerAccess.AllProviders Then
                ClProviders.SetItemChecked(i, True)
            Else
                ClProviders.SetItemChecked(i, _providerItem IsNot Nothing AndAlso _selectedProviderIds.ContainsKey(_providerItem.Id))
            End If
        Next
        UpdatingProviderAccess = False

        UpdateProviderAccessState()
    End Sub

    ''' <summary>
    ''' Choosing All Providers checks every provider. Switching back to Selected Providers leaves
    ''' them all checked for the user to narrow down. One switch raises this for both buttons, and
    ''' since the code reads state rather than the sender, both runs give the same result.
    ''' </summary>
    Private Sub ProviderAccessOption_CheckedChanged(sender As Object, e As EventArgs)
        If UpdatingProviderAccess Then Return

        If RbAllProviders.Checked Then
            UpdatingProviderAccess = True
            For i = 0 To ClProviders.Items.Count - 1
                ClProviders.SetItemChecked(i, True)
            Next

            UpdatingProviderAccess = False
        End If

        UpdateProviderAccessState()
    End Sub

    ''' <summary>
    ''' The provider list can only be edited in Selected Providers mode.
    ''' </summary>
    Private Sub UpdateProviderAccessState()
        ClProviders.Enabled = RbSelectedProviders.Checked
    End Sub

    ''' <summary>
    ''' Reflects the boxes currently on screen, not the stored template, so it changes as the user
    ''' edits.
    ''' </summary>
    Private Sub RefreshTemplateWarning()
        Dim _permissions As Dictionary(Of String, Boolean) = GetPermissionSelections()

        If EnterpriseUserSetupManager.PermissionsIncludeSensitiveRights(_permissions) Then
            LbTemplateWarning.Text = "Warning: this template grants administrative/security permissions."
        Else
            LbTemplateWarning.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Asks only when sensitive rights are present, Super User is checked and access is not already
    ''' All Providers. On Yes it changes the passed object and the controls, so the caller's
    ''' following SaveTemplate call receives AllProviders True. On No, nothing changes.
    ''' </summary>
    Private Sub PromptAllProvidersForSuperUser(permissions As Dictionary(Of String, Boolean),
                                               providerAccess As EnterpriseUserSetupManager.ProviderAccess)
        If Not EnterpriseUserSetupManager.PermissionsIncludeSensitiveRights(permissions) OrElse Not IsPermissionChecked("ENSUPER") Then Return
        If providerAccess.AllProviders Then Return

        If MessageBox.Show("Grant access to all providers for this template?",
                           Main.C_MED,
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = DialogResult.Yes Then
            providerAccess.AllProviders = True
            providerAccess.ProviderIds.Clear()
            SetProviderSelections(providerAccess)
        End If
    End Sub

    ''' <summary>
    ''' Returns True without asking when access is All Providers or at least one provider ID is set.
    ''' Otherwise the user must confirm an empty provider selection.
    ''' </summary>
    Private Function ConfirmProviderAccessSelection(providerAccess As EnterpriseUserSetupManager.ProviderAccess) As Boolean
        If providerAccess.AllProviders OrElse providerAccess.ProviderIds.Count > 0 Then Return True

        Return MessageBox.Show("Selected Providers is chosen, but no providers are checked. This template will grant no provider access. Continue?",
                               Main.C_MED,
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Warning) = DialogResult.Yes
    End Function

    ''' <summary>
    ''' An empty selection, as after ClearSelected or Items.Clear, does nothing. Selecting the same
    ''' template again reloads it, which also ends assignment editing.
    ''' </summary>
    Private Sub LbTemplates_SelectedIndexChanged(sender As Object, e As EventArgs)
        If SuppressingTemplateSelectionChange Then Return

        Dim _listItem As TemplateListItem = TryCast(LbTemplates.SelectedItem, TemplateListItem)
        If _listItem IsNot Nothing Then
            ' Declining restores the previous selection through SelectTemplateById, whose
            ' suppression flag prevents a reload, so the checked user list survives.
            If EditingAssignments AndAlso CurrentTemplateId > 0 AndAlso _listItem.Id <> CurrentTemplateId Then
                If MessageBox.Show("You are choosing users for the current template. Switching templates will discard the checked user list. Continue?",
                                   Main.C_MED,
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question) <> DialogResult.Yes Then
                    SelectTemplateById(CurrentTemplateId)
                    Return
                End If
            End If

            LoadTemplate(_listItem.Id)
        End If
    End Sub

    ''' <summary>
    ''' Selects the first item with this ID. If none has it, the selection stays as it is.
    ''' </summary>
    Private Sub SelectTemplateById(templateId As Integer)
        SuppressingTemplateSelectionChange = True

        For Each item In LbTemplates.Items
            Dim _listItem As TemplateListItem = TryCast(item, TemplateListItem)
            If _listItem IsNot Nothing AndAlso _listItem.Id = templateId Then
                LbTemplates.SelectedItem = _listItem
                Exit For
            End If
        Next

        SuppressingTemplateSelectionChange = False
    End Sub

    ''' <summary>
    ''' Handles user clicks only, because code-driven changes run under UpdatingPermissions. Only a
    ''' Super User change reruns UpdateSuperUserState, but every change refreshes the warning.
    ''' </summary>
    Private Sub PermissionBox_CheckedChanged(sender As Object, e As EventArgs)
        If UpdatingPermissions Then Return

        Dim _box As CheckBox = TryCast(sender, CheckBox)
        If _box IsNot Nothing AndAlso _box.Tag.ToString() = "ENSUPER" Then
            UpdateSuperUserState()
        End If

        RefreshTemplateWarning()
    End Sub

    ''' <summary>
    ''' ClearSelected comes first. The selection handler ignores the empty selection, and
    ''' ClearTemplate then resets the editor to new-template state.
    ''' </summary>
    Private Sub BtNewTemplate_Click(sender As Object, e As EventArgs)
        LbTemplates.ClearSelected()
        ClearTemplate()
    End Sub

    ''' <summary>
    ''' Steps run in a fixed order: collect selections, confirm overwriting an existing template,
    ''' confirm sensitive rights, offer All Providers for Super User, confirm an empty provider
    ''' list, then save. Any No returns without saving.
    ''' </summary>
    Private Sub BtSaveTemplate_Click(sender As Object, e As EventArgs)
        Dim _permissions As Dictionary(Of String, Boolean) = GetPermissionSelections()
        Dim _providerAccess As EnterpriseUserSetupManager.ProviderAccess = GetProviderSelections()

        If CurrentTemplateId > 0 AndAlso
           MessageBox.Show("Save Changes will overwrite the existing template: " & TxTemplateName.Text.Trim() & ". Continue?",
                           Main.C_MED,
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) <> DialogResult.Yes Then
            Return
        End If

        If EnterpriseUserSetupManager.PermissionsIncludeSensitiveRights(_permissions) AndAlso
           MessageBox.Show("This template grants administrative/security permissions. Continue?",
                           Main.C_MED,
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Warning) <> DialogResult.Yes Then
            Return
        End If

        PromptAllProvidersForSuperUser(_permissions, _providerAccess)
        If Not ConfirmProviderAccessSelection(_providerAccess) Then Return

        Dim message As String = ""
        If EnterpriseUserSetupManager.SaveTemplate(CurrentTemplateId, TxTemplateName.Text, TxTemplateDescription.Text, _permissions, _providerAccess, message) Then
            ' SaveTemplate gives back only success and a message. The saved row is therefore
            ' looked up by the name text to learn its ID, so that RefreshTemplates can reselect
            ' and reload it.
            Dim savedTemplate As DataRow = EnterpriseUserSetupManager.GetTemplateByName(TxTemplateName.Text)

            If savedTemplate IsNot Nothing Then
                CurrentTemplateId = CInt(savedTemplate("ID"))
            End If

            RefreshTemplates()
            UpdateTemplateMode()
            MessageBox.Show("Template saved.",
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
        Else
            MessageBox.Show(message,
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Copies the values currently on screen, not the stored template, into a new template (ID 0)
    ''' with a free "Copy" name. The editor then switches to the copy.
    ''' </summary>
    Private Sub BtDuplicateTemplate_Click(sender As Object, e As EventArgs)
        If CurrentTemplateId = 0 Then
            MessageBox.Show("Select a template to duplicate.",
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            Return
        End If

        Dim duplicateName As String = GetDuplicateTemplateName(TxTemplateName.Text)
        Dim message As String = ""
        Dim permissions As Dictionary(Of String, Boolean) = GetPermissionSelections()
        Dim providerAccess As EnterpriseUserSetupManager.ProviderAccess = GetProviderSelections()

        PromptAllProvidersForSuperUser(permissions, providerAccess)
        If Not ConfirmProviderAccessSelection(providerAccess) Then Return

        If EnterpriseUserSetupManager.SaveTemplate(0, duplicateName, TxTemplateDescription.Text, permissions, providerAccess, message) Then
            Dim duplicatedTemplate As DataRow = EnterpriseUserSetupManager.GetTemplateByName(duplicateName)
            If duplicatedTemplate IsNot Nothing Then
                CurrentTemplateId = CInt(duplicatedTemplate("ID"))
            End If

            ' The name text is updated before RefreshTemplates, so the mode label and the name
            ' field show the copy even if the lookup by name returned no row.
            TxTemplateName.Text = duplicateName
            RefreshTemplates()
            UpdateTemplateMode()
            MessageBox.Show("Template duplicated.",
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
        Else
            MessageBox.Show(message,
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Both outcomes clear the editor before refreshing. CurrentTemplateId is then 0, so
    ''' RefreshTemplates reselects nothing.
    ''' </summary>
    Private Sub BtDeleteTemplate_Click(sender As Object, e As EventArgs)
        If CurrentTemplateId = 0 Then
            MessageBox.Show("Select a template to delete.",
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            Return
        End If

        If MessageBox.Show("Delete this permission template?",
                           Main.C_MED,
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) <> DialogResult.Yes Then
            Return
        End If

        ' A False result is reported with the wording shown, and the form then proceeds as after a
        ' deletion.
        If Not EnterpriseUserSetupManager.DeleteTemplate(CurrentTemplateId) Then
            MessageBox.Show("Template was deleted, but the security customization flag could not be updated. Please contact support before relying on automatic evaluation login.",
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            ClearTemplate()
            RefreshTemplates()
            Return
        End If
        ClearTemplate()
        RefreshTemplates()
    End Sub

    ''' <summary>
    ''' Only checked UserListItem entries are collected. The manager applies the template stored
    ''' under CurrentTemplateId, so unsaved changes in the editor do not reach the users.
    ''' </summary>
    Private Sub BtApplyTemplate_Click(sender As Object, e As EventArgs)
        If CurrentTemplateId = 0 Then
            MessageBox.Show("Select a template first.",
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            Return
        End If

        Dim userIds As New List(Of Integer)

        For Each _userItem As UserListItem In ClUsers.CheckedItems.OfType(Of UserListItem)()
            userIds.Add(_userItem.Id)
        Next

        If userIds.Count = 0 Then
            MessageBox.Show("Select at least one user.",
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            Return
        End If

        ' The sensitive-rights check reads the stored template by ID for the same reason, rather
        ' than the on-screen boxes.
        If EnterpriseUserSetupManager.TemplateIncludesSensitiveRights(CurrentTemplateId) AndAlso
           MessageBox.Show("This template grants administrative/security permissions. Continue?",
                           Main.C_MED,
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Warning) <> DialogResult.Yes Then
            Return
        End If

        Dim message As String = ""
        ' On success, the user list, seat counts and matches all change, so they are refreshed
        ' before leaving edit mode. The manager's message is shown in both outcomes.
        If EnterpriseUserSetupManager.ApplyTemplateToUsers(CurrentTemplateId, userIds, message) Then
            RefreshUsers()
            RefreshUsage()
            RefreshTemplateAssignments()
            SetAssignmentEditMode(False)
            MessageBox.Show(message,
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
        Else
            MessageBox.Show(message,
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Reads the trimmed name text at call time, so callers run it after the name field is set.
    ''' </summary>
    Private Sub UpdateTemplateMode()
        If CurrentTemplateId > 0 Then
            LbTemplateMode.Text = "Editing Template: " & TxTemplateName.Text.Trim()
        Else
            LbTemplateMode.Text = "Creating New Template"
        End If
    End Sub

    ''' <summary>
    ''' With Super User checked, every other box is checked under the flag and disabled so it cannot
    ''' be unchecked. Unchecking Super User re-enables the boxes but leaves them checked.
    ''' </summary>
    Private Sub UpdateSuperUserState()
        Dim isSuperUser As Boolean = IsPermissionChecked("ENSUPER")

        If isSuperUser Then
            UpdatingPermissions = True

            For Each fieldName In EnterpriseUserSetupManager.PermissionFields
                If fieldName <> "ENSUPER" Then SetPermissionChecked(fieldName, True)
            Next

            UpdatingPermissions = False
        End If

        For Each kvp In PermissionBoxes
            If kvp.Key <> "ENSUPER" Then
                kvp.Value.Enabled = Not isSuperUser
            End If
        Next

        LbSuperUserNote.Visible = isSuperUser
    End Sub

    ''' <summary>
    ''' Unknown field names are ignored, so callers can loop over PermissionFields even where no box
    ''' exists.
    ''' </summary>
    Private Sub SetPermissionChecked(fieldName As String, checkedValue As Boolean)
        If PermissionBoxes.ContainsKey(fieldName) Then PermissionBoxes(fieldName).Checked = checkedValue
    End Sub

    Private Function IsPermissionChecked(fieldName As String) As Boolean
        Return PermissionBoxes.ContainsKey(fieldName) AndAlso PermissionBoxes(fieldName).Checked
    End Function

    ''' <summary>
    ''' Tries "Base - Copy", then "Base - Copy 2", "Base - Copy 3" and so on until
    ''' TemplateNameExists reports the name free. Example: if "Billing - Copy" and "Billing - Copy
    ''' 2" exist, the result is "Billing - Copy 3". A blank name uses "Template" as the base.
    ''' </summary>
    Private Function GetDuplicateTemplateName(templateName As String) As String
        Dim _base As String = templateName.Trim()
        If _base = "" Then _base = "Template"

        Dim _candidatName As String = _base & " - Copy"
        Dim _counter As Integer = 2

        Do While EnterpriseUserSetupManager.TemplateNameExists(_candidatName, 0)
            _candidatName = _base & " - Copy " & _counter.ToString()
            _counter += 1
        Loop

        Return _candidatName
    End Function

    Private Sub BtDownloadCsvTemplate_Click(sender As Object, e As EventArgs)
        Using dialog As New SaveFileDialog()
            dialog.Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*"
            dialog.Title = "Save Enterprise User CSV Template"
            dialog.FileName = "EnterpriseUserImportTemplate.csv"

            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return

            ' The header order matches the columns listed in the import help. The TEMPLATE values
            ' in the sample rows are only imported if templates with exactly those names exist.
            Dim lines = New String() {
                "LOGINID,FIRSTNAME,LASTNAME,MIDDLENAME,PASSWORD,TEMPLATE",
                "jdoe,John,Doe,,TempPass123,Claims Only",
                "msmith,Mary,Smith,A,TempPass456,Master"
            }

            ' WriteAllLines replaces any existing file at the chosen path.
            File.WriteAllLines(dialog.FileName, lines)
            MessageBox.Show("CSV template saved.",
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
        End Using
    End Sub

    ''' <summary>
    ''' Only displays the import rules. This form checks none of them; row validation comes from
    ''' PreviewCsv and ImportUsers.
    ''' </summary>
    Private Sub BtImportHelp_Click(sender As Object, e As EventArgs)
        MessageBox.Show("Required columns:" & vbCrLf &
                        "LOGINID" & vbCrLf &
                        "FIRSTNAME" & vbCrLf &
                        "LASTNAME" & vbCrLf &
                        "MIDDLENAME" & vbCrLf &
                        "PASSWORD" & vbCrLf & vbCrLf &
                        "Optional columns:" & vbCrLf &
                        "TEMPLATE" & vbCrLf & vbCrLf &
                        "Rules:" & vbCrLf &
                        "- Header names are case-insensitive." & vbCrLf &
                        "- LOGINID, FIRSTNAME, LASTNAME, and PASSWORD must have values." & vbCrLf &
                        "- MIDDLENAME column is required, but the value may be blank." & vbCrLf &
                        "- TEMPLATE is optional. Leave it blank to create users without applying a template." & vbCrLf &
                        "- TEMPLATE must exactly match an existing permission template name when provided." & vbCrLf &
                        "- LOGINID cannot already exist." & vbCrLf &
                        "- Duplicate LOGINID values inside the same CSV are rejected." & vbCrLf &
                        "- Blank lines are skipped.",
                        "CSV Import Help",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Refreshes the template choices in two places: the combo above the grid and the Template
    ''' column's cell drop-down. It then makes every column except Template read-only.
    ''' </summary>
    Private Sub ConfigureImportPreviewGrid()
        Dim templateNames As List(Of String) = GetTemplateNames()

        CmImportTemplate.Items.Clear()
        For Each templateName In templateNames
            CmImportTemplate.Items.Add(templateName)
        Next
        ' Items.Clear resets the selection, so after each call the first template name is
        ' selected.
        If CmImportTemplate.Items.Count > 0 AndAlso CmImportTemplate.SelectedIndex < 0 Then
            CmImportTemplate.SelectedIndex = 0
        End If

        ' The bound Template column is replaced by a combo box column at the same index and bound
        ' to the same property. On later calls the column found is that combo column, rebuilt with
        ' the current names.
        If GridPreview.Columns.Contains("Template") Then
            Dim _c As Integer = GridPreview.Columns("Template").Index
            GridPreview.Columns.Remove("Template")

            Dim templateColumn As New DataGridViewComboBoxColumn()
            templateColumn.Name = "Template"
            templateColumn.HeaderText = "Template"
            templateColumn.DataPropertyName = "Template"
            templateColumn.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
            templateColumn.FlatStyle = FlatStyle.Flat
            ' The blank item lets a row keep no template, which RefreshImportRowTemplateStatus
            ' treats as Ready.
            templateColumn.Items.Add("")

            For Each templateName In templateNames
                templateColumn.Items.Add(templateName)
            Next
            ' Names from the CSV that match no template are added too, so such cells still show
            ' their value rather than failing the combo's item check.
            For Each _r In ImportRows
                If _r.Template.Trim() <> "" AndAlso Not templateColumn.Items.Contains(_r.Template.Trim()) Then
                    templateColumn.Items.Add(_r.Template.Trim())
                End If
            Next

            GridPreview.Columns.Insert(_c, templateColumn)
        End If

        For Each column As DataGridViewColumn In GridPreview.Columns
            column.ReadOnly = (column.Name <> "Template")
        Next
    End Sub

    ''' <summary>
    ''' Names are trimmed and blanks are skipped, in the order GetTemplates returns them.
    ''' </summary>
    Private Function GetTemplateNames() As List(Of String)
        Dim result As New List(Of String)
        Dim tblTemplate As DataTable = EnterpriseUserSetupManager.GetTemplates()

        If tblTemplate IsNot Nothing Then
            For Each row As DataRow In tblTemplate.Rows
                Dim templateName As String = row("NAME").ToString().Trim()

                If templateName <> "" Then
                    result.Add(templateName)
                End If
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' Only rows with no error, or whose error is exactly "Template not found" or "Template needs
    ''' Provider Access", are re-evaluated here. Any other error message is left as it is, together
    ''' with its status.
    ''' </summary>
    Private Sub RefreshImportRowTemplateStatus(row As EnterpriseUserSetupManager.CsvImportRow)
        If row Is Nothing Then Return

        Dim errText As String = row.ErrorMessage.Trim()
        If errText = "" OrElse row.ErrorMessage = "Template not found" OrElse errText = "Template needs Provider Access" Then
            ' A blank template is valid. A row that previously had "Template not found" becomes
            ' Ready once the blank item is chosen.
            If row.Template.Trim() = "" Then
                row.Status = "Ready"
                row.ErrorMessage = ""
                Return
            End If

            ' Looks up the untrimmed cell value. A found template whose provider access is not
            ' configured is still an error.
            Dim template As DataRow = EnterpriseUserSetupManager.GetTemplateByName(row.Template)
            If template Is Nothing Then
                row.Status = "Error"
                row.ErrorMessage = "Template not found"
            ElseIf Not EnterpriseUserSetupManager.IsTemplateProviderAccessConfigured(template) Then
                row.Status = "Error"
                row.ErrorMessage = "Template needs Provider Access"
            Else
                row.Status = "Ready"
                row.ErrorMessage = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts only rows whose Status is exactly "Error". The row total includes every previewed
    ''' row.
    ''' </summary>
    Private Sub RefreshImportStatus()
        Dim _errorCount As Integer = 0

        For Each _r In ImportRows
            If _r.Status = "Error" Then _errorCount += 1
        Next

        LbImportStatus.Text = String.Format("{0} row(s), {1} error(s). Required columns: LOGINID,FIRSTNAME,LASTNAME,MIDDLENAME,PASSWORD. TEMPLATE is optional.",
                                             ImportRows.Count,
                                             _errorCount)
    End Sub

    ''' <summary>
    ''' Sets the combo's template name on every selected preview row and re-evaluates each one. Rows
    ''' whose DataBoundItem is not a CsvImportRow are skipped.
    ''' </summary>
    Private Sub BtApplyImportTemplate_Click(sender As Object, e As EventArgs)
        If ImportRows Is Nothing OrElse ImportRows.Count = 0 Then
            MessageBox.Show("Load and preview a CSV file first.",
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            Return
        End If

        If CmImportTemplate.SelectedItem Is Nothing Then
            MessageBox.Show("Select a template to apply.",
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            Return
        End If

        If GridPreview.SelectedRows.Count = 0 Then
            MessageBox.Show("Select one or more imported users in the preview grid.",
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            Return
        End If

        Dim templateName As String = CmImportTemplate.SelectedItem.ToString()

        For Each _r As DataGridViewRow In GridPreview.SelectedRows
            Dim _ir As EnterpriseUserSetupManager.CsvImportRow = TryCast(_r.DataBoundItem, EnterpriseUserSetupManager.CsvImportRow)
            If _ir IsNot Nothing Then
                _ir.Template = templateName
                RefreshImportRowTemplateStatus(_ir)
            End If
        Next

        ' Refresh redraws the grid so that the changed Template, Status and error cells become
        ' visible.
        GridPreview.Refresh()
        RefreshImportStatus()
    End Sub

    ''' <summary>
    ''' Only Template cell changes are handled. The negative index guard skips header cells. Only
    ''' the edited row is re-evaluated, and then the error count is recomputed.
    ''' </summary>
    Private Sub GridPreview_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        If GridPreview.Columns(e.ColumnIndex).Name <> "Template" Then Return

        Dim _r As EnterpriseUserSetupManager.CsvImportRow = TryCast(GridPreview.Rows(e.RowIndex).DataBoundItem, EnterpriseUserSetupManager.CsvImportRow)

        RefreshImportRowTemplateStatus(_r)
        GridPreview.Refresh()
        RefreshImportStatus()
    End Sub

    ''' <summary>
    ''' Commits on the first change, so picking a combo item raises CellValueChanged at once instead
    ''' of when the cell loses focus.
    ''' </summary>
    Private Sub GridPreview_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs)
        If GridPreview.IsCurrentCellDirty Then
            GridPreview.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Setting ThrowException to False stops the grid from raising the exception for a cell value
    ''' it cannot format or commit.
    ''' </summary>
    Private Sub GridPreview_DataError(sender As Object, e As DataGridViewDataErrorEventArgs)
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' PreviewCsv parses the chosen file into rows. The BindingList wraps ImportRows so grid edits
    ''' write through to it. ConfigureImportPreviewGrid runs after DataSource is set, because it
    ''' needs the generated Template column.
    ''' </summary>
    Private Sub BtLoadCsv_Click(sender As Object, e As EventArgs)
        Using dialog As New OpenFileDialog()
            dialog.Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*"
            dialog.Title = "Select Enterprise User CSV"

            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return

            ImportRows = EnterpriseUserSetupManager.PreviewCsv(dialog.FileName)
            GridPreview.DataSource = New BindingList(Of EnterpriseUserSetupManager.CsvImportRow)(ImportRows)
            ConfigureImportPreviewGrid()
            RefreshImportStatus()
        End Using
    End Sub

    Private Sub BtSaveImport_Click(sender As Object, e As EventArgs)
        If ImportRows Is Nothing OrElse ImportRows.Count = 0 Then
            MessageBox.Show("Load and preview a CSV file first.",
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
            Return
        End If

        ' EndEdit commits any pending cell edit, so the last template choice reaches its row
        ' before ImportUsers reads it.
        GridPreview.EndEdit()

        Dim message As String = ""
        If EnterpriseUserSetupManager.ImportUsers(ImportRows, message) Then
            MessageBox.Show(message,
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Information)
            ' The rows are cleared before RefreshAll, so RefreshTemplates sees no preview rows and
            ' does not reconfigure the unbound grid. On failure the rows stay so they can be
            ' corrected and imported again.
            ImportRows.Clear()
            GridPreview.DataSource = Nothing
            LbImportStatus.Text = ""
            RefreshAll()
        Else
            MessageBox.Show(message,
                            Main.C_MED,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Keeps a template's ID with its display name. ToString supplies the text the ListBox shows,
    ''' and the handlers read Id back from the selected item.
    ''' </summary>
    Private Class TemplateListItem
        Friend ReadOnly Id As Integer
        Private ReadOnly DisplayName As String

        Friend Sub New(itemId As Integer, itemName As String)
            Me.Id = itemId
            Me.DisplayName = itemName
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayName
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ClUsers. BtApplyTemplate_Click collects the Id of each checked item.
    ''' </summary>
    Private Class UserListItem
        Friend ReadOnly Id As Integer
        Private ReadOnly DisplayName As String

        Friend Sub New(itemId As Integer, itemName As String)
            Me.Id = itemId
            Me.DisplayName = itemName
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayName
        End Function
    End Class

    ''' <summary>
    ''' Same pattern for ClProviders. SetProviderSelections and GetProviderSelections match items to
    ''' provider IDs through Id.
    ''' </summary>
    Private Class ProviderListItem
        Friend ReadOnly Id As Integer
        Private ReadOnly DisplayName As String

        Friend Sub New(itemId As Integer, itemName As String)
            Me.Id = itemId
            Me.DisplayName = itemName
        End Sub

        Public Overrides Function ToString() As String
            Return DisplayName
        End Function
    End Class

End Class
