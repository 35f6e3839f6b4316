' Collects the options for a super bill report, restores them from the saved report parameters and
' runs the report with them. Each constructor sets the patient-mode flags and then calls FormNew,
' which loads Params (LoadData), builds the two code grids for the chosen diagnosis source
' (GridsInit) and arranges the controls for that source (SetControls). The diagnosis source can be
' the last visit, codes picked by hand from ICD-10 and procedure lists, or saved groups. On OK,
' CheckData validates the grids, SaveData copies every control into Params, gathers the patient
' list and saves it, and then RptSuperBill runs with the same Params object. Params is shared by
' all of these methods. The inherited IsLoaded flag stays False until the form is shown, so
' handlers fired while LoadData sets controls do nothing.
Imports ReportsLibrary

Public Class FrSuperBill : Inherits bsFormRf
    ''' <summary>
    ''' Single parameter object for the whole form: LoadData fills it from the stored settings,
    ''' GridsInit binds its code and group lists to the grids, SaveData writes the user's choices
    ''' into it, and the report is built from it.
    ''' </summary>
    Private Params As RptSuperBill.RptParams
    Private IsGridFilled As Boolean = False
    ''' <summary>
    ''' False only after the parameterless constructor; in that case SaveData opens the patient
    ''' picker instead of using the patients passed in.
    ''' </summary>
    Private IsModeOnePatientOnly As Boolean = False
    ''' <summary>
    ''' Set only by the list constructor; it makes SaveData add every id in PatIdList rather than
    ''' IdPatient.
    ''' </summary>
    Private IsAllSuperBill As Boolean = False
    ''' <summary>
    ''' Set only by the five-argument constructor; LoadData then forces the new-patient and
    ''' one-patient flags in Params and locks the checkbox.
    ''' </summary>
    Private IsModeNewPatient As Boolean = False
    ''' <summary>
    ''' Not used for layout here; SaveData copies it into Params.IsFromSchedule for the report.
    ''' </summary>
    Private IsFromSchedule As Boolean = False
    Private IdPatient As Integer
    ''' <summary>
    ''' Name and phone are used only when the new-patient checkbox is checked, to fill the single
    ''' patient entry directly in SaveData.
    ''' </summary>
    Private PatLastName As String = ""
    Private PatFirstName As String = ""
    Private PatPhone As String = ""
    ''' <summary>
    ''' Read only when IsAllSuperBill is True; each element must convert with CInt.
    ''' </summary>
    Private PatIdList As ArrayList

    ' Group management buttons
    Private BtManageDiagGroups As Button
    ''' <summary>
    ''' Created at run time by SetupGroupManagementButtons rather than by the designer, so they stay
    ''' Nothing until FormNew runs and are shown only in Groups mode.
    ''' </summary>
    Private BtManageProcGroups As Button

    ' Group name labels
    Private LbDiagGroupsTitle As Label
    ''' <summary>
    ''' Header labels above the two grids in Groups mode; also created at run time.
    ''' </summary>
    Private LbProcGroupsTitle As Label

    ' Tooltip for radio buttons
    Private SuperBillToolTip As ToolTip

    ''' <summary>
    ''' No patient is given, so IsModeOnePatientOnly stays False and the patients are chosen in a
    ''' dialog when OK is pressed.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub
    ''' <summary>
    ''' Report for one existing patient; new-patient mode stays off, so Last Visit remains
    ''' available.
    ''' </summary>
    Public Sub New(ByVal nIdPat As Integer, ByVal IsAppointmentDate As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        IdPatient = nIdPat
        IsFromSchedule = IsAppointmentDate
        IsModeOnePatientOnly = True
        IsModeNewPatient = False
        FormNew()
    End Sub
    ''' <summary>
    ''' Report for several existing patients at once; SaveData adds every id in the list.
    ''' </summary>
    Public Sub New(ByVal IdPatList As ArrayList, ByVal IsAppointmentDate As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        PatIdList = IdPatList
        IsFromSchedule = IsAppointmentDate
        IsModeOnePatientOnly = True
        IsAllSuperBill = True
        IsModeNewPatient = False
        FormNew()
    End Sub
    ''' <summary>
    ''' Report for a new patient whose name and phone come from the caller; SaveData uses them as
    ''' they are for the patient entry.
    ''' </summary>
    Public Sub New(ByVal nIdPat As Integer, ByVal sLastName As String, ByVal sFirstName As String, ByVal sPhone As String, ByVal IsAppointmentDate As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        IdPatient = nIdPat
        PatFirstName = sFirstName
        PatLastName = sLastName
        PatPhone = sPhone
        IsFromSchedule = IsAppointmentDate
        IsModeOnePatientOnly = True
        IsModeNewPatient = True
        FormNew()
    End Sub

    ' -----   FORM method   -----
    Private Sub FormNew()
        ' The wait cursor is left on here and restored to the default in FormShown.
        Cursor = Cursors.WaitCursor
        Me.SuspendLayout()

        Text = "Super Bill Report"
        ' The run-time buttons and labels are created before any layout call, so SetControls can
        ' place and show them.
        SetupGroupManagementButtons()
        SetupSuperBillLayout()

        ' Shifts the start position by the amounts returned by Main.GetRandPos.
        Left = Left + Main.GetRandPos
        Top = Top + Main.GetRandPos
        ' LoadData always returns True, so the grids are always built here.
        If LoadData() Then
            GridsInit()
        End If

        ' Runs after LoadData and GridsInit because it chooses the layout from the radio states
        ' that LoadData restored.
        SetControls()
        Main.WaitDelete()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' IsLoaded becomes True only here, so every Checked change made while the form was built is
    ''' ignored by the click and CheckedChanged handlers that test it.
    ''' </summary>
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Main.WaitDelete()
        Cursor = Cursors.Default
        Grid1.Focus()
        IsLoaded = True

    End Sub
    ''' <summary>
    ''' Calls SetupSuperBillLayout again, then shows, hides and places the grids, counter, hint
    ''' label and group controls for the selected mode; Label2 is reused as the hint text for every
    ''' mode. The patient and visit checkboxes then decide which options are enabled.
    ''' </summary>
    Private Sub SetControls()
        LbOnly15Select.Enabled = False
        SetupSuperBillLayout()

        ' Last Visit mode needs no code choice, so both grids and the counter are hidden and
        ' Label2 becomes a boxed explanation across the grid area.
        If RbLastVisit.Checked Then
            Grid1.Enabled = False
            Grid2.Enabled = False
            Grid1.Visible = False
            Grid2.Visible = False
            SetGroupManagementButtonsVisible(False)
            SetGroupTitlesVisible(False)
            TxSelected.Visible = False
            LbOnly15Select.Visible = False
            Label2.Visible = True
            Label2.Text = "The super bill will use diagnosis and procedure codes from the patient's last visit. No manual code selection is needed."
            Label2.AutoSize = False
            Label2.Location = New Point(16, 48)
            Label2.Size = New Size(628, 54)
            Label2.Font = New Font("Tahoma", 8, FontStyle.Regular)
            Label2.BorderStyle = BorderStyle.FixedSingle
            Label2.BackColor = Color.FromArgb(240, 247, 255)
            Label2.Padding = New Padding(8, 8, 8, 8)
            TxSelected.Enabled = False
            LbOnly15Select.Enabled = True
        End If

        ' Manual mode shows both grids side by side, with the hint at the left and the "d / p"
        ' selection counter at the right of the same row.
        If RbICD10.Checked() Then
            Grid1.Enabled = True
            Grid2.Enabled = True
            Grid1.Visible = True
            Grid2.Visible = True
            SetGroupManagementButtonsVisible(False)
            SetGroupTitlesVisible(False)
            TxSelected.Visible = True
            LbOnly15Select.Visible = True
            Label2.Visible = True
            Label2.BorderStyle = BorderStyle.None
            Label2.BackColor = BsGroupBox3.BackColor
            Label2.Padding = New Padding(0)
            Label2.AutoSize = False
            Label2.Location = New Point(16, 42)
            Label2.Size = New Size(390, 18)
            Label2.Font = New Font("Tahoma", 8, FontStyle.Regular)
            Label2.Text = "Select up to 15 codes. Hold Ctrl to multi-select."
            LbOnly15Select.Location = New Point(450, 42)
            LbOnly15Select.Size = New Size(95, 18)
            LbOnly15Select.Font = New Font("Tahoma", 8, FontStyle.Bold)
            LbOnly15Select.Text = "Selected codes:"
            TxSelected.Location = New Point(560, 40)
            TxSelected.Size = New Size(60, 20)
            Grid1.Location = New Point(16, 68)
            Grid1.Size = New Size(300, 350)
            Grid2.Location = New Point(370, 68)
            Grid2.Size = New Size(275, 350)
            TxSelected.Enabled = True
            LbOnly15Select.Enabled = True
        End If

        ' Groups mode puts the title labels and Manage buttons above shorter grids, which leaves
        ' room for the column-value hint at y 396 below them.
        If RbGroups.Checked Then
            Grid1.Enabled = True
            Grid2.Enabled = True
            Grid1.Visible = True
            Grid2.Visible = True
            SetGroupManagementButtonsVisible(True)
            SetGroupTitlesVisible(True)
            TxSelected.Visible = False
            LbOnly15Select.Visible = False
            Grid1.Location = New Point(16, 68)
            Grid1.Size = New Size(300, 320)
            Grid2.Location = New Point(345, 68)
            Grid2.Size = New Size(300, 320)
            BtManageDiagGroups.Location = New Point(241, 40)
            BtManageProcGroups.Location = New Point(586, 40)
            Label2.Visible = True
            Label2.AutoSize = False
            Label2.BorderStyle = BorderStyle.FixedSingle
            Label2.BackColor = Color.FromArgb(255, 251, 220)
            Label2.Padding = New Padding(8, 3, 8, 3)
            Label2.Location = New Point(16, 396)
            Label2.Size = New Size(628, 22)
            Label2.Font = New Font("Tahoma", 8, FontStyle.Regular)
            Label2.Text = "Column values must be 1, 2, or 3. Click Manage to add, edit, or delete groups."
        ElseIf Not RbLastVisit.Checked And Not RbICD10.Checked Then
            SetGroupManagementButtonsVisible(False)
            SetGroupTitlesVisible(False)
            Label2.Text = "To select Multiple codes, hold the Ctrl key as you click on the codes"
        End If

        ' With new-patient checked, Last Visit, the visit print options, the visits checkbox and
        ' the patient balance option are disabled, and the grids are enabled.
        If ChIsNewPatient.Checked Then
            RbLastVisit.Enabled = False
            RbICD10.Enabled = True
            RbIsPrintLastVisit.Enabled = False
            RbIsPrintAllPriorVisits.Enabled = False
            Grid1.Enabled = True
            Grid2.Enabled = True
            TxSelected.Enabled = True
            ChIsPatientBalanceDue.Enabled = False
            LbOnly15Select.Enabled = True
            ChVisits.Enabled = False
        Else
            RbLastVisit.Enabled = True
            RbICD10.Enabled = True
            RbIsPrintLastVisit.Enabled = True
            RbIsPrintAllPriorVisits.Enabled = True
            ChIsPatientBalanceDue.Enabled = True
            ChVisits.Enabled = True
        End If
        ' Comes after the new-patient block so that an unchecked visits box disables both visit
        ' print radios whatever that block did.
        If ChVisits.Checked() = False Then
            RbIsPrintAllPriorVisits.Enabled = False
            RbIsPrintLastVisit.Enabled = False
        End If
    End Sub

    ' -----   BUTTONS method   -----
    Private Sub BtCancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
    ''' <summary>
    ''' Validation comes first and does not change the cursor; SaveData can still stop the run when
    ''' the patient picker is cancelled.
    ''' </summary>
    Private Sub BtOkClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtOk.Click
        If Not CheckData() Then
            Return
        End If
        Dim rpt As RptSuperBill
        Cursor = Cursors.WaitCursor
        If Not SaveData() Then
            ' The form stays open with its choices kept, so the user can press OK again.
            Cursor = Cursors.Default
            Return
        End If
        ' The report reads the Params that SaveData has just filled and saved.
        rpt = New RptSuperBill(Params)
        rpt.RunReport()
        Cursor = Cursors.Default
        Me.Close()
    End Sub

    ' -----   RADIO   -----
    Private Sub RbProviderInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbProviderInfo.Click
        ' Ignores clicks until the form is shown; the two header radios are then kept mutually
        ' exclusive by hand before the layout is refreshed.
        If Not IsLoaded Then
            Return
        End If
        RbProviderInfo.Checked = True
        RbCompanyInfo.Checked = False
        SetControls()
    End Sub
    Private Sub RbCompanyInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbCompanyInfo.Click
        If Not IsLoaded Then
            Return
        End If
        RbCompanyInfo.Checked = True
        RbProviderInfo.Checked = False
        SetControls()
    End Sub
    ''' <summary>
    ''' Shared by the three mode radios. The grids are rebuilt before SetControls, because the
    ''' columns and data depend on the new mode. The mode is saved at once, so it persists even if
    ''' the dialog is cancelled.
    ''' </summary>
    Private Sub RadioButtons_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbICD10.Click, RbLastVisit.Click, RbGroups.Click
        If Not IsLoaded Then
            Return
        End If
        Cursor = Cursors.WaitCursor
        GridsInit()
        SetControls()
        SaveSelectedSuperBillMode()
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Keeps the two visit print radios exclusive by hand and refreshes the enabled states.
    ''' </summary>
    Private Sub RbIsPrintLastVisit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbIsPrintLastVisit.Click
        If Not IsLoaded Then
            Return
        End If
        RbIsPrintLastVisit.Checked = True
        RbIsPrintAllPriorVisits.Checked = False
        SetControls()
    End Sub
    Private Sub RbIsPrintAllPriorVisits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RbIsPrintAllPriorVisits.Click
        If Not IsLoaded Then
            Return
        End If
        RbIsPrintAllPriorVisits.Checked = True
        RbIsPrintLastVisit.Checked = False
        SetControls()
    End Sub

    ' -----   GRID method   -----
    Private Sub Grid1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.SelectionChanged
        RefreshCounts()
    End Sub
    Private Sub Grid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.Click
        RefreshCounts()
    End Sub
    Private Sub Grid2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid2.Click
        RefreshCounts()
    End Sub
    Private Sub Grid2_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid2.SelectionChanged
        RefreshCounts()
    End Sub
    ''' <summary>
    ''' Shows the row selections of both grids as "diagnoses / procedures"; for example, 3 rows
    ''' selected in Grid1 and none in Grid2 gives "3 / 0". It is called on both Click and
    ''' SelectionChanged.
    ''' </summary>
    Private Sub RefreshCounts()
        Dim n1, n2 As Integer
        n1 = 0 : n2 = 0
        n1 = Me.Grid1.SelectedRows.Count
        n2 = Me.Grid2.SelectedRows.Count

        Me.TxSelected.Text = n1.ToString + " / " + n2.ToString
    End Sub

    ' -----   CHECK method   -----
    Private Sub ChIsNewPatient_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChIsNewPatient.CheckedChanged
        ' Does nothing until the form is shown. Checking the box clears the patient balance and
        ' Last Visit choices, keeps Groups if it was on and otherwise switches to manual ICD-10,
        ' then rebuilds the grids for that mode.
        If IsLoaded Then
            If ChIsNewPatient.Checked Then
                Cursor = Cursors.WaitCursor
                ChIsPatientBalanceDue.Checked = False
                RbLastVisit.Checked = False

                ' Keep Groups if selected, otherwise fall back to ICD-10
                If RbGroups.Checked Then
                    RbGroups.Checked = True
                    RbICD10.Checked = False
                Else
                    RbGroups.Checked = False
                    RbICD10.Checked = True
                End If

                GridsInit()
                Cursor = Cursors.Default
            End If
            ' Runs on both check and uncheck, so unchecking the box enables the Last Visit and
            ' visit options again.
            SetControls()
        End If
    End Sub
    ''' <summary>
    ''' Has no IsLoaded test, so it also runs when LoadData sets ChVisits during construction.
    ''' </summary>
    Private Sub ChVisits_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChVisits.CheckedChanged
        SetControls()
    End Sub

    ' -----   BUTTONS method   -----
    Private Sub BtManageDiagGroups_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Opens the diagnosis group editor modally and disposes it afterwards.
        Dim form As New FrDiagGroup()
        Main.RF.RunModal(form)
        form.Dispose()

        ' Refresh grids if Groups radio is selected
        If RbGroups.Checked Then
            GridsInit()
            SetControls()
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the diagnosis editor, for procedure groups.
    ''' </summary>
    Private Sub BtManageProcGroups_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim form As New FrProcGroup()
        Main.RF.RunModal(form)
        form.Dispose()

        ' Refresh grids if Groups radio is selected
        If RbGroups.Checked Then
            GridsInit()
            SetControls()
        End If
    End Sub
    ''' <summary>
    ''' Each control is created only when its field is still Nothing, so repeated calls do not add
    ''' duplicates or attach the Click handler twice.
    ''' </summary>
    Private Sub SetupGroupManagementButtons()
        ' Create diagnosis group management button
        If BtManageDiagGroups Is Nothing Then
            BtManageDiagGroups = New Button()
            BtManageDiagGroups.Name = "BtManageDiagGroups"
            BtManageDiagGroups.Text = "Manage"
            BtManageDiagGroups.Size = New Size(75, 23)
            BtManageDiagGroups.Location = New Point(241, 40)
            BtManageDiagGroups.Visible = False
            AddHandler BtManageDiagGroups.Click, AddressOf BtManageDiagGroups_Click
            BsGroupBox3.Controls.Add(BtManageDiagGroups)
            ' The button overlaps the right end of its title label: the label spans x 16 to 316
            ' and the button x 241 to 316. BringToFront draws the button over the label.
            BtManageDiagGroups.BringToFront()
        End If

        ' Create procedure group management button
        If BtManageProcGroups Is Nothing Then
            BtManageProcGroups = New Button()
            BtManageProcGroups.Name = "BtManageProcGroups"
            BtManageProcGroups.Text = "Manage"
            BtManageProcGroups.Size = New Size(75, 23)
            BtManageProcGroups.Location = New Point(586, 40)
            BtManageProcGroups.Visible = False
            AddHandler BtManageProcGroups.Click, AddressOf BtManageProcGroups_Click
            BsGroupBox3.Controls.Add(BtManageProcGroups)
            BtManageProcGroups.BringToFront()
        End If

        ' Create diagnosis group title label
        If LbDiagGroupsTitle Is Nothing Then
            LbDiagGroupsTitle = New Label()
            LbDiagGroupsTitle.Name = "LbDiagGroupsTitle"
            LbDiagGroupsTitle.Text = "Diagnosis Groups"
            LbDiagGroupsTitle.Font = New Font("Tahoma", 8, FontStyle.Bold)
            LbDiagGroupsTitle.ForeColor = Color.FromArgb(0, 62, 120)
            LbDiagGroupsTitle.BackColor = Color.FromArgb(216, 230, 242)
            LbDiagGroupsTitle.Location = New Point(16, 40)
            LbDiagGroupsTitle.Size = New Size(300, 24)
            LbDiagGroupsTitle.Padding = New Padding(8, 5, 0, 0)
            LbDiagGroupsTitle.Visible = False
            BsGroupBox3.Controls.Add(LbDiagGroupsTitle)
            ' Sent behind the other controls so that the Manage button placed over it stays
            ' visible.
            LbDiagGroupsTitle.SendToBack()
        End If

        ' Create procedure group title label
        If LbProcGroupsTitle Is Nothing Then
            LbProcGroupsTitle = New Label()
            LbProcGroupsTitle.Name = "LbProcGroupsTitle"
            LbProcGroupsTitle.Text = "Procedure Groups"
            LbProcGroupsTitle.Font = New Font("Tahoma", 8, FontStyle.Bold)
            LbProcGroupsTitle.ForeColor = Color.FromArgb(0, 62, 120)
            LbProcGroupsTitle.BackColor = Color.FromArgb(216, 230, 242)
            LbProcGroupsTitle.Location = New Point(345, 40)
            LbProcGroupsTitle.Size = New Size(300, 24)
            LbProcGroupsTitle.Padding = New Padding(8, 5, 0, 0)
            LbProcGroupsTitle.Visible = False
            BsGroupBox3.Controls.Add(LbProcGroupsTitle)
            LbProcGroupsTitle.SendToBack()
        End If
    End Sub
    ''' <summary>
    ''' Runs from FormNew and again on every SetControls call, so any size, font or position set
    ''' here overrides designer values each time the mode changes. The tooltip is created only once.
    ''' </summary>
    Private Sub SetupSuperBillLayout()
        Me.ClientSize = New Size(700, 690)
        Me.BackColor = Color.FromArgb(238, 242, 247)

        ' SuperBillToolTip initialization
        If SuperBillToolTip Is Nothing Then
            SuperBillToolTip = New ToolTip()
        End If

        ' Header section
        BsGroupBox1.Text = "HEADER"
        BsGroupBox1.Location = New Point(12, 12)
        BsGroupBox1.Size = New Size(314, 55)
        BsGroupBox1.Font = New Font("Tahoma", 8, FontStyle.Regular)
        RbProviderInfo.Location = New Point(16, 24)
        RbCompanyInfo.Location = New Point(110, 24)

        ' Patients section
        BsGroupBox2.Text = "PATIENTS"
        BsGroupBox2.Location = New Point(336, 12)
        BsGroupBox2.Size = New Size(336, 55)
        BsGroupBox2.Font = New Font("Tahoma", 8, FontStyle.Regular)
        ChIsNewPatient.Text = "New Patient only"
        ChIsNewPatient.Location = New Point(16, 24)

        ' Diagnosis & Procedures section
        BsGroupBox3.Text = "DIAGNOSIS & PROCEDURES"
        BsGroupBox3.Location = New Point(12, 84)
        BsGroupBox3.Size = New Size(660, 430)
        BsGroupBox3.Font = New Font("Tahoma", 9, FontStyle.Bold)

        ' Switch diagnosis source mode
        RbLastVisit.Appearance = Appearance.Button
        RbICD10.Appearance = Appearance.Button
        RbGroups.Appearance = Appearance.Button
        RbLastVisit.Text = "Last Visit (Default)"
        RbICD10.Text = "ICD-10 (Manual)"
        RbGroups.Text = "Groups (Saved)"
        RbLastVisit.AutoSize = False
        RbICD10.AutoSize = False
        RbGroups.AutoSize = False
        RbLastVisit.Size = New Size(112, 24)
        RbICD10.Size = New Size(105, 24)
        RbGroups.Size = New Size(105, 24)
        ' Each button starts where the previous one ends: 323 + 112 = 435 and 435 + 105 = 540.
        RbLastVisit.Location = New Point(323, 14)
        RbICD10.Location = New Point(435, 14)
        RbGroups.Location = New Point(540, 14)
        RbLastVisit.TextAlign = ContentAlignment.MiddleCenter
        RbICD10.TextAlign = ContentAlignment.MiddleCenter
        RbGroups.TextAlign = ContentAlignment.MiddleCenter
        RbLastVisit.Font = New Font("Tahoma", 8, FontStyle.Regular)
        RbICD10.Font = New Font("Tahoma", 8, FontStyle.Regular)
        RbGroups.Font = New Font("Tahoma", 8, FontStyle.Regular)
        SuperBillToolTip.SetToolTip(Me.RbLastVisit, "Use codes from last visit")
        SuperBillToolTip.SetToolTip(Me.RbICD10, "Select codes manually")
        SuperBillToolTip.SetToolTip(Me.RbGroups, "Use saved groups")

        ' Print Options section
        BsGroupBox4.Text = "PRINT OPTIONS - FINAL STEP"
        BsGroupBox4.Location = New Point(12, 526)
        BsGroupBox4.Size = New Size(660, 82)
        BsGroupBox4.Font = New Font("Tahoma", 8, FontStyle.Regular)
        ChVisits.Location = New Point(16, 24)
        ChVisits.Size = New Size(62, 18)
        RbIsPrintLastVisit.Location = New Point(88, 24)
        RbIsPrintLastVisit.Size = New Size(108, 18)
        RbIsPrintAllPriorVisits.Location = New Point(210, 24)
        RbIsPrintAllPriorVisits.Size = New Size(135, 18)
        ChIsPatientBalanceDue.Location = New Point(16, 48)
        ChIsPatientBalanceDue.Size = New Size(165, 18)
        ChIsInsuranceBalance.Location = New Point(210, 48)
        ChIsInsuranceBalance.Size = New Size(185, 18)
        ' Placed on the form below the print options box, which ends at y 526 + 82 = 608.
        BtOk.Location = New Point(500, 634)
        BtCancel.Location = New Point(590, 634)
    End Sub
    ''' <summary>
    ''' The Nothing checks allow both visibility helpers to run before the run-time controls exist.
    ''' </summary>
    Private Sub SetGroupTitlesVisible(ByVal isVisible As Boolean)
        If LbDiagGroupsTitle IsNot Nothing Then
            LbDiagGroupsTitle.Visible = isVisible
        End If
        If LbProcGroupsTitle IsNot Nothing Then
            LbProcGroupsTitle.Visible = isVisible
        End If
    End Sub
    Private Sub SetGroupManagementButtonsVisible(ByVal isVisible As Boolean)
        If BtManageDiagGroups IsNot Nothing Then
            BtManageDiagGroups.Visible = isVisible
        End If
        If BtManageProcGroups IsNot Nothing Then
            BtManageProcGroups.Visible = isVisible
        End If
    End Sub
    ''' <summary>
    ''' Copies only the three mode flags into Params and then saves the whole Params object through
    ''' Main.RP. It returns without saving if Params has not been loaded.
    ''' </summary>
    Private Sub SaveSelectedSuperBillMode()
        If Params Is Nothing Then
            Return
        End If

        Params.IsLastVisit = RbLastVisit.Checked
        Params.IsSelected = RbICD10.Checked
        Params.IsGroups = RbGroups.Checked

        Main.RP.SaveRptSuperBillParams(Params)
    End Sub

    ' -----   LOAD DATA    -----
    Private Function LoadData() As Boolean
        ' Also guards the CheckedChanged handlers fired by the Checked assignments below.
        IsLoaded = False

        Params = Main.RP.LoadRptSuperBillParams()
        ' The constructor's mode overrides the saved flags and locks the new-patient checkbox;
        ' after the parameterless constructor the saved values are kept and the box stays
        ' editable.
        If IsModeNewPatient Then
            Params.IsNewPatient = True
            Params.IsOnePatientOnly = True
            ' When ModeNewPatient (Opened from patient card) we disable the editing of this variable
            ChIsNewPatient.Enabled = False
        ElseIf IsModeOnePatientOnly Then
            Params.IsNewPatient = False
            Params.IsOnePatientOnly = True
            ' When ModeOnePatientOnly (Opened from patient card) we disable the editing of this variable
            ChIsNewPatient.Enabled = False
        End If

        If Params.IsCompanyInfo Then
            RbCompanyInfo.Checked = True
            RbProviderInfo.Checked = False
        Else
            RbProviderInfo.Checked = True
            RbCompanyInfo.Checked = False
        End If

        ChIsNewPatient.Checked = Params.IsNewPatient
        ' RbGroups is set first; the chain below can then check another mode.
        RbGroups.Checked = Params.IsGroups
        ' A saved Last Visit choice becomes manual ICD-10 when new-patient is on, because
        ' SetControls disables Last Visit in that case. For example, with IsLastVisit saved and
        ' the five-argument constructor used, IsNewPatient is True and RbICD10 is checked.
        If Params.IsLastVisit Then
            RbLastVisit.Checked = Not Params.IsNewPatient
            RbICD10.Checked = Params.IsNewPatient
        ElseIf Params.IsSelected Then
            RbICD10.Checked = True
        ElseIf Params.IsGroups Then
            RbGroups.Checked = True
        Else
            ' If no mode flag was saved, no mode is checked and SetControls shows the generic
            ' hint.
            RbLastVisit.Checked = False
            RbICD10.Checked = False
            RbGroups.Checked = False
        End If

        ' One of the two visit print radios is always checked, because any value other than
        ' IsPrintLastVisit selects all prior visits.
        If Params.IsPrintLastVisit Then
            RbIsPrintLastVisit.Checked = True
            RbIsPrintAllPriorVisits.Checked = False
        Else
            RbIsPrintLastVisit.Checked = False
            RbIsPrintAllPriorVisits.Checked = True
        End If

        If Params.IsPrintVisits Then
            ChVisits.Checked = True
        Else
            ChVisits.Checked = False
        End If

        ChIsPatientBalanceDue.Checked = Params.IsPrintPatientBalanceDue

        Return True
    End Function

    ' -----   GRID METHOD  -----
    Private Sub GridsInit()
        IsGridFilled = False

        Grid1.ClearAll()
        Grid1.MultiSelect = True
        Grid2.ClearAll()
        Grid2.MultiSelect = True
        Grid1.EditMode = DataGridViewEditMode.EditOnEnter
        Grid2.EditMode = DataGridViewEditMode.EditOnEnter

        If Me.RbICD10.Checked() Then
            ' The code lists are fetched from the data layer only when Params has none, so a list
            ' already held in Params is reused.
            If Params.DiagCodes Is Nothing OrElse Params.DiagCodes.Count = 0 Then
                Params.DiagCodes = Main.DM.Diagnos.GetDiagCodes(DiagCodes.CodeType.ICD10)
            End If
            ' An early return leaves IsGridFilled False and skips Run for both grids.
            If Params.DiagCodes Is Nothing Then
                Return
            End If

            If Params.ProcCodes Is Nothing OrElse Params.ProcCodes.Count = 0 Then
                Params.ProcCodes = Main.DM.Procs.GetProcs()
            End If
            If Params.ProcCodes Is Nothing Then
                Return
            End If

            Grid1.AddColumnId("ID")
            Grid1.AddColumnText("CODE", "Code", 60)
            Grid1.AddColumnText("NAME", "Description")
            Grid1.AddColumnText("STATUS", "Code Status", 90)
            Grid1.DataSource = Params.DiagCodes

            ' Reselects the rows whose ids were saved last time, so an earlier manual choice is
            ' restored.
            Grid1.SetSelectedIds(Params.SelectedIdsDiags)


            Grid2.AddColumnId("ID")
            Grid2.AddColumnText("CODE", "Code", 60)
            Grid2.AddColumnText("NAME", "Description")
            Grid2.DataSource = Params.ProcCodes

            Grid2.SetSelectedIds(Params.SelectedIdsProcs)
        End If

        If RbGroups.Checked() Then
            ' Groups are always reloaded, unlike the code lists above, so the grid shows the
            ' stored group selection and column values.
            Params.DiagGroups = Main.DM.DiagGroup.GetDiagGroups()
            Params.ProcGroups = Main.DM.ProcGroup.GetProcGroups()

            ' Or evaluates both operands; either list being Nothing leaves the grids unbuilt.
            If Params.DiagGroups Is Nothing Or Params.ProcGroups Is Nothing Then
                Return
            End If

            ' Row selection plays no part in Groups mode: a group is chosen by its ISSELECTED
            ' check column, and PRINTCOL sets which report column shows it.
            Grid1.MultiSelect = False
            Grid2.MultiSelect = False

            ' Grid1
            Grid1.AddColumnId("ID")
            Grid1.AddColumnCheck("ISSELECTED", "", 20, bsGrid.ColMode.ReadAndEdit)
            Grid1.AddColumnText("CODE", "Diagnosis", 80, DataGridViewContentAlignment.MiddleCenter)
            Grid1.AddColumnText("NAME", "Description", 130)
            Grid1.AddColumnNumericUpDown("PRINTCOL", "Column", 55, bsGrid.ColMode.Edit, DataGridViewContentAlignment.MiddleCenter)
            Grid1.DataSource = Params.DiagGroups

            ' Grid2
            Grid2.AddColumnId("ID")
            Grid2.AddColumnCheck("ISSELECTED", "", 20, bsGrid.ColMode.ReadAndEdit)
            Grid2.AddColumnText("CODE", "Procedures", 90, DataGridViewContentAlignment.MiddleCenter)
            Grid2.AddColumnText("NAME", "Description", 120)
            Grid2.AddColumnNumericUpDown("PRINTCOL", "Column", 55, bsGrid.ColMode.Edit, DataGridViewContentAlignment.MiddleCenter)
            Grid2.DataSource = Params.ProcGroups
        End If

        Grid1.Run(False)
        Grid2.Run(False)

        IsGridFilled = True
    End Sub

    ' -----   BUTTONS CHECK method       -----
    Private Function CheckData() As Boolean
        If RbLastVisit.Checked = True Then
        End If
        If RbICD10.Checked = True Then
            If Grid1.SelectedRows.Count = 0 Or Grid1.SelectedRows.Count > 15 Then
                Main.Msg("Please select Diagnosis, can only Select 15 codes.")
                Grid1.Focus()
                Return False
            End If
            If Grid2.SelectedRows.Count = 0 Or Grid2.SelectedRows.Count > 15 Then
                Main.Msg("Please select Procedures, can only Select 15 codes.")
                Grid2.Focus()
                Return False
            End If
        End If
        If RbGroups.Checked Then
            ' Fails only when neither grid has a checked group, so one diagnosis group alone
            ' passes.
            If CheckGrid1() = False And CheckGrid2() = False Then
                Main.Msg("Please select groups, no groups are currently selected.")
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Casts the grid's data source to arDiagGroups, which holds only in Groups mode, the only case
    ''' in which CheckData calls it; it returns True at the first checked row.
    ''' </summary>
    Private Function CheckGrid1() As Boolean
        Dim tbl As arDiagGroups = Grid1.DataSource
        For Each drw In tbl
            If drw.IsSelected Then
                Return True
            End If
        Next
        Return False
    End Function
    Private Function CheckGrid2() As Boolean
        Dim tbl As arProcGroups = Grid2.DataSource
        For Each drw In tbl
            If drw.IsSelected Then
                Return True
            End If
        Next
        Return False
    End Function

    ' -----   SAVE DATA    -----
    Private Function SaveData() As Boolean
        Params.IsFromSchedule = Me.IsFromSchedule

        If Me.RbICD10.Checked() Then
            ' The selection lists are replaced and then refilled from the rows selected now; the
            ' row's position i goes to AddId with each id.
            Params.SelectedIdsDiags = New arIds(Params.SelectedIdsDiags.Id)
            Params.SelectedIdsProcs = New arIds(Params.SelectedIdsProcs.Id)
            Params.SelectedDiagCodes = New arDiagCodes()
            Params.SelectedProcCodes = New arProcs()

            Dim i As Integer
            For i = 0 To Me.Grid1.SelectedRows.Count - 1 Step 1
                ' DataBoundItem holds drDiagCode rows only in manual mode, because GridsInit binds
                ' Params.DiagCodes there.
                Params.SelectedIdsDiags.AddId(CType(Me.Grid1.SelectedRows(i).DataBoundItem, arDiagCodes.drDiagCode).Id, i)
                Params.SelectedDiagCodes.Add(CType(Me.Grid1.SelectedRows(i).DataBoundItem, arDiagCodes.drDiagCode))
            Next

            For i = 0 To Me.Grid2.SelectedRows.Count - 1 Step 1
                Params.SelectedIdsProcs.AddId(CType(Me.Grid2.SelectedRows(i).DataBoundItem, arProcs.drProc).Id, i)
                Params.SelectedProcCodes.Add(CType(Me.Grid2.SelectedRows(i).DataBoundItem, arProcs.drProc))
            Next

            Params.IsSelected = True
        End If

        ' Last Visit mode clears the new-patient flag before the patient list is built.
        If Me.RbLastVisit.Checked Then
            Params.IsNewPatient = False
        End If

        If RbGroups.Checked Then
            ' Save group data
            For Each drw As arDiagGroups.drDiagGroup In Params.DiagGroups
                Main.DM.DiagGroup.SaveDiagGroup(drw)
            Next
            For Each drw2 As arProcGroups.drProcGroup In Params.ProcGroups
                Main.DM.ProcGroup.SaveProcGroup(drw2)
            Next
        End If

        ' The patient list is rebuilt on every save, so patients from an earlier run are not
        ' carried over.
        Params.Patients = New arPatients()
        If ChIsNewPatient.Checked Then
            Params.IsOnePatientOnly = True
            Params.IsNewPatient = True
            Params.Patients.AddPatient(Me.IdPatient)
            Params.Patients.ItemLast.FirstName = Me.PatFirstName
            Params.Patients.ItemLast.LastName = Me.PatLastName
            ' Both parts are trimmed before joining; for example, last name "A " and first name "
            ' B" give "A, B".
            Params.Patients.ItemLast.FullName = Me.PatLastName.Trim + ", " + Me.PatFirstName.Trim
            Params.Patients.ItemLast.HomePhone = Me.PatPhone

        ElseIf Me.IsModeOnePatientOnly Then
            If Me.IsAllSuperBill Then
                Dim i As Integer
                For i = 0 To PatIdList.Count - 1
                    Params.Patients.AddPatient(CInt(PatIdList(i)))
                Next
            Else
                Params.Patients.AddPatient(Me.IdPatient)
            End If
        End If

        Params.IsNewPatient = ChIsNewPatient.Checked
        If Params.IsNewPatient Then
            ' If is New Patients only OK, OnePatientOnly must be True.
            Me.IsModeOnePatientOnly = True
            Params.IsOnePatientOnly = True
        End If


        ' Reached only from the parameterless constructor without new-patient; the ids chosen in
        ' the picker are appended to Params.Patients.
        If Not Me.IsModeOnePatientOnly Then
            Dim frm As FrRptSuperBillSelectPat = New FrRptSuperBillSelectPat
            frm.IdPatients = New ArrayList
            If frm.ShowDialog <> DialogResult.OK Then
                frm.Dispose()
                frm = Nothing
                Return False
            End If

            Dim i As Integer
            For i = 0 To frm.IdPatients.Count - 1
                Params.Patients.AddPatient(CInt(frm.IdPatients(i)))
            Next
        End If

        Params.IsProviderInfo = RbProviderInfo.Checked
        Params.IsCompanyInfo = RbCompanyInfo.Checked
        ' Patient, provider and insurance details are filled in for all collected patients before
        ' the report runs.
        Params.Patients.FillPatientsInfo()
        Params.Patients.FillProvidersInfo()
        Params.Patients.FillInsursInfo()

        ' The mode and print flags are taken from the controls again, after the patient handling
        ' above.
        Params.IsLastVisit = RbLastVisit.Checked
        Params.IsSelected = RbICD10.Checked
        Params.IsGroups = RbGroups.Checked
        Params.IsPrintVisits = ChVisits.Checked
        Params.IsPrintAllPriorVisits = RbIsPrintAllPriorVisits.Checked
        Params.IsPrintLastVisit = RbIsPrintLastVisit.Checked
        Params.IsPrintPatientBalanceDue = ChIsPatientBalanceDue.Checked
        Params.IsPrintInsuranceBalanceDue = ChIsInsuranceBalance.Checked

        ' Checked groups are sorted into the three report columns by their PRINTCOL value. For
        ' example, a checked diagnosis group with PrintCol 2 goes to ReportCol2, while a value of
        ' 4 puts it in no column.
        If RbGroups.Checked Then
            For Each drwDiagGroups As arDiagGroups.drDiagGroup In Params.DiagGroups
                Dim dProcCol As New DiagProcCol(drwDiagGroups)
                If drwDiagGroups.IsSelected = True Then
                    Select Case drwDiagGroups.PrintCol
                        Case 1
                            Params.ReportCol1.Add(dProcCol)
                        Case 2
                            Params.ReportCol2.Add(dProcCol)
                        Case 3
                            Params.ReportCol3.Add(dProcCol)
                    End Select
                End If
            Next
            For Each drwProcGroups As arProcGroups.drProcGroup In Params.ProcGroups
                Dim dProcCol As New DiagProcCol(drwProcGroups)
                If drwProcGroups.IsSelected = True Then
                    Select Case drwProcGroups.PrintCol
                        Case 1
                            Params.ReportCol1.Add(dProcCol)
                        Case 2
                            Params.ReportCol2.Add(dProcCol)
                        Case 3
                            Params.ReportCol3.Add(dProcCol)
                    End Select
                End If
            Next
        End If

        ' Saved after every successful OK, so the next opening of the form restores these choices.
        Main.RP.SaveRptSuperBillParams(Params)

        Return True
    End Function
End Class
