' Runs the patient editor's workspace shell, where side navigation buttons and a numbered workflow
' strip switch tabs of TabControl1 or start a new claim, and both sets are then restyled from the
' current tab, the entered demographics, primary insurance and the claim buttons' Enabled flags.
' The claim type a user last picked for each patient is kept in a per-user text file of "id=TYPE"
' lines and read back so that type's workflow button comes first. SetControls sets the toolbar
' buttons' Enabled flags from form mode and security rights, and the workflow strip copies those
' flags, so it must run after SetControls to show them correctly. The file also builds the
' closed-claims grid and lays it out, rolls back the PAN_KEY counter when an unsaved new patient
' is closed, and holds toolbar handlers that save, reset for another patient, print a super bill
' or add a task.
Imports System.IO

Partial Public Class FrPatientEdit
    Inherits bsFormRf

#Region "workspace navigation"

    ''' <summary>
    ''' Maps the navigation button's Tag text to a tab page; a tag matching no case leaves the tab
    ''' unchanged but still restyles both button sets. The tab pages are not in numeric order:
    ''' Defaults is TabPage5 and Files &amp; Notes is TabPage3.
    ''' </summary>
    Private Sub WorkspaceNavButton_Click(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        If btn Is Nothing Then Return

        Select Case CStr(btn.Tag)
            Case "Demographic"
                TabControl1.SelectedTab = TabPage1
            Case "Insurance"
                TabControl1.SelectedTab = TabPage2
            Case "Defaults"
                TabControl1.SelectedTab = TabPage5
            Case "Files & Notes"
                TabControl1.SelectedTab = TabPage3
            Case "Closed Claims"
                TabControl1.SelectedTab = TabPage4
        End Select

        ' Restyling here keeps the highlight correct even when the chosen tab was already
        ' selected.
        UpdateWorkspaceNavSelection()
        UpdateWorkspaceWorkflowSelection()
    End Sub

#End Region

#Region "workspace workflow"

    ''' <summary>
    ''' Workflow tags come in two forms: "STEP:n" selects the demographics tab for 0 or the
    ''' insurance tab for 1, and "CLAIM:TYPE" opens a new claim of that type. Val reads only leading
    ''' digits, so "STEP:1" gives 1 and non-numeric text gives 0.
    ''' </summary>
    Private Sub WorkflowButton_Click(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        If btn Is Nothing Then Return

        Dim sAction As String = CStr(btn.Tag)

        If sAction.StartsWith("STEP:") Then
            Select Case CInt(Val(sAction.Substring(5)))
                Case 0
                    TabControl1.SelectedTab = TabPage1
                Case 1
                    TabControl1.SelectedTab = TabPage2
            End Select
        ElseIf sAction.StartsWith("CLAIM:") Then
            ' Claim tags are rewritten on every refresh by UpdateWorkspaceWorkflowSelection, so
            ' the type is the one the button showed when it was clicked.
            OpenWorkflowClaimAction(sAction.Substring(6))
        End If

        UpdateWorkspaceNavSelection()
        UpdateWorkspaceWorkflowSelection()
    End Sub

    ''' <summary>
    ''' Acts only when the matching toolbar button is enabled, which mirrors the ENCLAIM edit right
    ''' applied in SetControls. The choice is saved before the claim opens, so the next refresh puts
    ''' this type first. Unknown types do nothing.
    ''' </summary>
    Private Sub OpenWorkflowClaimAction(ByVal sClaimType As String)
        Select Case sClaimType.Trim().ToUpper()
            Case WORKSPACE_CLAIMTYPE_1500
                If Not BtAddClaim.Enabled Then Exit Sub
                SaveLastWorkspaceClaimType(WORKSPACE_CLAIMTYPE_1500)
                BtAddClaim_Click(BtAddClaim, EventArgs.Empty)
            Case WORKSPACE_CLAIMTYPE_UB04
                If Not BtUB04Claim.Enabled Then Exit Sub
                SaveLastWorkspaceClaimType(WORKSPACE_CLAIMTYPE_UB04)
                BtUB04Claim_Click(BtUB04Claim, EventArgs.Empty)
            Case WORKSPACE_CLAIMTYPE_WC
                If Not BtWCClaim.Enabled Then Exit Sub
                SaveLastWorkspaceClaimType(WORKSPACE_CLAIMTYPE_WC)
                BtWCClaim_Click(BtWCClaim, EventArgs.Empty)
        End Select
    End Sub

    ''' <summary>
    ''' Forwards each bottom tool to the existing toolbar handler; the Notes handler is called with
    ''' no sender.
    ''' </summary>
    Private Sub WorkspaceBottomToolButton_Click(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        If btn Is Nothing Then Return

        Select Case CStr(btn.Tag)
            Case "Open Claims"
                BtClaims_Click(BtClaims, EventArgs.Empty)
            Case "Pay/Adj"
                BtPaynAdj_Click(BtPaynAdj, EventArgs.Empty)
            Case "Transactions"
                BtTransactions_Click(BtTransactions, EventArgs.Empty)
            Case "Credit"
                BtCoPay_Click(BtCoPay, EventArgs.Empty)
            Case "Notes"
                BtNotes_Click(Nothing, EventArgs.Empty)
            Case "Super Bill"
                BtPrint1_Click(BtRptSuperBill, EventArgs.Empty)
            Case "Tasks"
                BtToDoList_Click(BtToDoList, EventArgs.Empty)
        End Select
    End Sub

    ''' <summary>
    ''' Delegates to the save, save-and-add and cancel handlers, which run their own validation.
    ''' </summary>
    Private Sub WorkspaceBottomActionButton_Click(sender As Object, e As EventArgs)
        Dim btn As Button = TryCast(sender, Button)
        If btn Is Nothing Then Return

        Select Case CStr(btn.Tag)
            Case "SAVEADD"
                BtSaveAdd_Click(BtSaveAdd, EventArgs.Empty)
            Case "SAVE"
                BtSave_Click(BtSave, EventArgs.Empty)
            Case "CLOSE"
                BtCancel_Click(BtCancel, EventArgs.Empty)
        End Select
    End Sub

    ''' <summary>
    ''' Gives one file per application user under local application data, e.g.
    ''' patient_claimtype_7.txt for user 7, holding entries for every patient that user has worked
    ''' on. The folder is created on demand on every call.
    ''' </summary>
    Private Function GetWorkspaceClaimPreferencePath() As String
        Dim sDirectory As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "BravaZo", "UserState")
        If Not Directory.Exists(sDirectory) Then Directory.CreateDirectory(sDirectory)
        Return Path.Combine(sDirectory, "patient_claimtype_" & Main.US.IdUser.ToString() & ".txt")
    End Function

    ''' <summary>
    ''' Scans "id=TYPE" lines and returns the first upper-cased type whose id equals IdPatient and
    ''' which is one of the three claim constants. A line with no "=" or with "=" first is skipped.
    ''' </summary>
    Private Function GetLastWorkspaceClaimType() As String
        Dim sPath As String = GetWorkspaceClaimPreferencePath()
        If File.Exists(sPath) Then
            For Each sLine As String In File.ReadAllLines(sPath)
                Dim nSeparator As Integer = sLine.IndexOf("="c)
                If nSeparator > 0 Then
                    Dim nIdPatient As Integer = 0
                    Dim sPatientId As String = sLine.Substring(0, nSeparator).Trim()
                    Dim sSavedClaimType As String = sLine.Substring(nSeparator + 1).Trim().ToUpper()
                    If Integer.TryParse(sPatientId, nIdPatient) AndAlso nIdPatient = IdPatient AndAlso IsValidWorkspaceClaimType(sSavedClaimType) Then
                        Return sSavedClaimType
                    End If
                End If
            Next

            ' Fallback for a file holding just a bare type with no patient id; it only matches
            ' when the whole file trims to a single valid type.
            Dim sClaimType As String = File.ReadAllText(sPath).Trim().ToUpper()
            If IsValidWorkspaceClaimType(sClaimType) Then Return sClaimType
        End If

        ' With no file, or no usable entry, the CMS-1500 type is preferred.
        Return WORKSPACE_CLAIMTYPE_1500
    End Function

    ''' <summary>
    ''' Input is trimmed and upper-cased before comparing with the three claim constants.
    ''' </summary>
    Private Function IsValidWorkspaceClaimType(ByVal sClaimType As String) As Boolean
        Select Case sClaimType.Trim().ToUpper()
            Case WORKSPACE_CLAIMTYPE_1500, WORKSPACE_CLAIMTYPE_UB04, WORKSPACE_CLAIMTYPE_WC
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Rewrites the whole file: valid entries for other patients are kept in normalized form, while
    ''' this patient's old entry, malformed lines and any bare legacy line are dropped, and the new
    ''' entry is appended. A patient not yet saved (IdPatient below 1) is not recorded.
    ''' </summary>
    Private Sub SaveLastWorkspaceClaimType(ByVal sClaimType As String)
        Dim sNormalized As String = sClaimType.Trim().ToUpper()
        If IdPatient < 1 OrElse Not IsValidWorkspaceClaimType(sNormalized) Then Exit Sub

        Dim sPath As String = GetWorkspaceClaimPreferencePath()
        Dim rgLines As New List(Of String)()

        If File.Exists(sPath) Then
            For Each sLine As String In File.ReadAllLines(sPath)
                Dim nSeparator As Integer = sLine.IndexOf("="c)
                If nSeparator > 0 Then
                    Dim nIdPatient As Integer = 0
                    Dim sPatientId As String = sLine.Substring(0, nSeparator).Trim()
                    Dim sSavedClaimType As String = sLine.Substring(nSeparator + 1).Trim().ToUpper()
                    If Integer.TryParse(sPatientId, nIdPatient) AndAlso nIdPatient <> IdPatient AndAlso IsValidWorkspaceClaimType(sSavedClaimType) Then
                        rgLines.Add(nIdPatient.ToString() & "=" & sSavedClaimType)
                    End If
                End If
            Next
        End If

        rgLines.Add(IdPatient.ToString() & "=" & sNormalized)
        ' WriteAllLines replaces the file's contents, so only the rebuilt list survives.
        File.WriteAllLines(sPath, rgLines.ToArray())
    End Sub

    ''' <summary>
    ''' Puts the stored preference first, then the remaining types in the fixed order 1500, UB04, WC
    ''' without repeats. For example, a saved WC preference gives WC, 1500, UB04. The preference is
    ''' always one of these constants, so the list has one entry per claim type.
    ''' </summary>
    Private Function GetOrderedWorkflowClaimTypes() As List(Of String)
        Dim rgOrder As New List(Of String)()
        Dim sPreferred As String = GetLastWorkspaceClaimType()

        rgOrder.Add(sPreferred)

        For Each sClaimType As String In {WORKSPACE_CLAIMTYPE_1500, WORKSPACE_CLAIMTYPE_UB04, WORKSPACE_CLAIMTYPE_WC}
            If Not rgOrder.Contains(sClaimType) Then rgOrder.Add(sClaimType)
        Next

        Return rgOrder
    End Function

    ''' <summary>
    ''' Any type other than UB04 or WC is captioned as CMS-1500.
    ''' </summary>
    Private Function GetWorkflowClaimCaption(ByVal sClaimType As String) As String
        Select Case sClaimType.Trim().ToUpper()
            Case WORKSPACE_CLAIMTYPE_UB04
                Return "UB-04"
            Case WORKSPACE_CLAIMTYPE_WC
                Return "Workers' Comp"
            Case Else
                Return "CMS-1500"
        End Select
    End Function

    ''' <summary>
    ''' Counts the patient's claims in the database; a patient not yet saved has none.
    ''' </summary>
    Private Function HasAnyClaimsForWorkflow() As Boolean
        If IdPatient < 1 Then Return False
        Return Main.DM.GetDataFieldInt("SELECT COUNT(*) FROM CLAIMS WHERE IDPATIENT = " & IdPatient.ToString()) > 0
    End Function

    ''' <summary>
    ''' True only when a primary insurance row exists for a saved patient.
    ''' </summary>
    Private Function HasPrimaryInsuranceForWorkflow() As Boolean
        If IdPatient < 1 Then Return False
        Return Not Main.DM.GetInsDetRowByType(IdPatient, Main.PRIMARY) Is Nothing
    End Function

    ''' <summary>
    ''' Demographics count as ready with last and first name, a date of birth other than
    ''' #12/30/1899# (treated here as empty), and at least one address line.
    ''' </summary>
    Private Function IsDemographicsReadyForWorkflow() As Boolean
        Return TxLastName.Text.Trim() <> "" AndAlso
               TxFirstName.Text.Trim() <> "" AndAlso
               TxDOB.Value <> #12/30/1899# AndAlso
               (TxAddress1.Text.Trim() <> "" OrElse TxAddress2.Text.Trim() <> "")
    End Function

    ''' <summary>
    ''' Falls back to the Demographic tag when the selected tab is none of the five pages. The
    ''' selected button gets a blue highlight and 4 pixels less left padding than the others.
    ''' </summary>
    Private Sub UpdateWorkspaceNavSelection()
        If WorkspaceNavButtons.Count = 0 Then Exit Sub

        Dim sSelectedTag As String = "Demographic"

        If TabControl1.SelectedTab Is TabPage1 Then
            sSelectedTag = "Demographic"
        ElseIf TabControl1.SelectedTab Is TabPage2 Then
            sSelectedTag = "Insurance"
        ElseIf TabControl1.SelectedTab Is TabPage5 Then
            sSelectedTag = "Defaults"
        ElseIf TabControl1.SelectedTab Is TabPage3 Then
            sSelectedTag = "Files & Notes"
        ElseIf TabControl1.SelectedTab Is TabPage4 Then
            sSelectedTag = "Closed Claims"
        End If

        For Each btn As Button In WorkspaceNavButtons
            If CStr(btn.Tag) = sSelectedTag Then
                btn.BackColor = Color.FromArgb(230, 239, 255)
                btn.ForeColor = Color.FromArgb(29, 78, 216)
                btn.Padding = New Padding(18, 0, 0, 0)
            Else
                btn.BackColor = Color.FromArgb(248, 250, 253)
                btn.ForeColor = Color.FromArgb(63, 87, 129)
                btn.Padding = New Padding(22, 0, 0, 0)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Buttons 0 and 1 are the two steps, and claim buttons start at index 2, so the list needs at
    ''' least two more buttons than there are claim types.
    ''' </summary>
    Private Sub UpdateWorkspaceWorkflowSelection()
        If WorkspaceWorkflowButtons.Count = 0 Then Exit Sub

        Dim bOnDemographics As Boolean = TabControl1.SelectedTab Is TabPage1
        Dim bOnInsurance As Boolean = TabControl1.SelectedTab Is TabPage2
        Dim bHasDemographics As Boolean = IsDemographicsReadyForWorkflow()
        Dim bHasPrimaryInsurance As Boolean = HasPrimaryInsuranceForWorkflow()
        Dim bHasClaims As Boolean = HasAnyClaimsForWorkflow()
        Dim rgClaimOrder As List(Of String) = GetOrderedWorkflowClaimTypes()

        WorkspaceWorkflowButtons(0).Text = "1  Demographics"
        WorkspaceWorkflowButtons(1).Text = "2  Insurance"

        ' Styling precedence per step: the current tab wins, then a completed step (demographics
        ' ready, primary insurance present) shows green, then the insurance step shows as next
        ' once demographics are ready, and otherwise the step is muted.
        For i As Integer = 0 To 1
            Dim btn As Button = WorkspaceWorkflowButtons(i)
            btn.Font = New Font("Segoe UI", 9.75!, FontStyle.Bold)

            If (i = 0 AndAlso bOnDemographics) OrElse (i = 1 AndAlso bOnInsurance) Then
                btn.BackColor = Color.FromArgb(232, 243, 255)
                btn.FlatAppearance.BorderColor = Color.FromArgb(86, 145, 255)
                btn.ForeColor = Color.FromArgb(24, 71, 185)
                btn.Font = New Font("Segoe UI", 10.0!, FontStyle.Bold)
            ElseIf (i = 0 AndAlso bHasDemographics) OrElse (i = 1 AndAlso bHasPrimaryInsurance) Then
                btn.BackColor = Color.FromArgb(236, 252, 243)
                btn.FlatAppearance.BorderColor = Color.FromArgb(144, 225, 177)
                btn.ForeColor = Color.FromArgb(22, 163, 74)
            ElseIf i = 1 AndAlso bHasDemographics Then
                btn.BackColor = Color.FromArgb(243, 247, 255)
                btn.FlatAppearance.BorderColor = Color.FromArgb(184, 205, 241)
                btn.ForeColor = Color.FromArgb(73, 96, 138)
            Else
                btn.BackColor = Color.FromArgb(247, 249, 252)
                btn.FlatAppearance.BorderColor = Color.FromArgb(206, 220, 240)
                btn.ForeColor = Color.FromArgb(128, 140, 164)
            End If
        Next

        ' Claim buttons are retagged and recaptioned in preference order on each refresh, so a
        ' given button can stand for a different type after the preference changes.
        For i As Integer = 0 To rgClaimOrder.Count - 1
            Dim btn As Button = WorkspaceWorkflowButtons(i + 2)
            Dim sClaimType As String = rgClaimOrder(i)
            Dim bEnabled As Boolean = True

            btn.Tag = "CLAIM:" & sClaimType
            btn.Text = GetWorkflowClaimCaption(sClaimType)
            btn.Font = New Font("Segoe UI", 9.75!, FontStyle.Bold)

            Select Case sClaimType
                Case WORKSPACE_CLAIMTYPE_1500
                    bEnabled = BtAddClaim.Enabled
                Case WORKSPACE_CLAIMTYPE_UB04
                    bEnabled = BtUB04Claim.Enabled
                Case WORKSPACE_CLAIMTYPE_WC
                    bEnabled = BtWCClaim.Enabled
            End Select

            btn.Enabled = bEnabled
            btn.Visible = True

            ' The first, preferred claim button is highlighted and the second softer, while the
            ' rest are muted; a disabled button is then recolored gray over any of these.
            If i = 0 Then
                btn.BackColor = Color.FromArgb(232, 243, 255)
                btn.FlatAppearance.BorderColor = Color.FromArgb(86, 145, 255)
                btn.ForeColor = Color.FromArgb(24, 71, 185)
                btn.Font = New Font("Segoe UI", 10.0!, FontStyle.Bold)
            ElseIf i = 1 Then
                btn.BackColor = Color.FromArgb(243, 247, 255)
                btn.FlatAppearance.BorderColor = Color.FromArgb(184, 205, 241)
                btn.ForeColor = Color.FromArgb(73, 96, 138)
            Else
                btn.BackColor = Color.FromArgb(247, 249, 252)
                btn.FlatAppearance.BorderColor = Color.FromArgb(206, 220, 240)
                btn.ForeColor = Color.FromArgb(128, 140, 164)
            End If

            If Not bEnabled Then
                btn.BackColor = Color.FromArgb(247, 249, 252)
                btn.FlatAppearance.BorderColor = Color.FromArgb(223, 229, 238)
                btn.ForeColor = Color.FromArgb(160, 170, 187)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills only empty fields, so a city or state already typed is never overwritten; the state is
    ''' also replaced when the combo has no selection (Value 0 or less).
    ''' </summary>
    Private Sub ApplyZipAutoFill(ByVal rw As DataRow)
        If rw Is Nothing Then Return

        If TxCity.Text.Trim() = "" Then
            TxCity.Text = CStr(rw("CITY")).Trim()
            TxCity.RefreshBackColor()
        End If

        If CmState.Text.Trim() = "" OrElse CmState.Value <= 0 Then
            CmState.Text = CStr(rw("STATE")).Trim()
            CmState.RefreshBackColor()
        End If
    End Sub

    ''' <summary>
    ''' Single quotes are doubled before the ZIP goes into the SQL literal, and fewer than 5
    ''' characters gives Nothing. When several rows share a ZIP, the ordering puts the highest LRU
    ''' first, with ties broken by lowest ID.
    ''' </summary>
    Private Function GetZipCodeRowByText() As DataRow
        Dim sZip As String = TxZipCode.Text.Trim().Replace("'", "''")
        If sZip.Length < 5 Then Return Nothing

        Return Main.DM.GetFirstRow("ZIPCODES where ZIPCODE = '" & sZip & "' order by LRU desc, ID")
    End Function

    ''' <summary>
    ''' Relays every resize to the shell layout.
    ''' </summary>
    Private Sub WorkspaceShell_Resize(sender As Object, e As EventArgs)
        LayoutWorkspaceShell()
    End Sub

    ''' <summary>
    ''' Tab changes made anywhere, not only through the buttons, keep both button sets in step.
    ''' </summary>
    Private Sub WorkspaceShell_TabChanged(sender As Object, e As EventArgs)
        UpdateWorkspaceNavSelection()
        UpdateWorkspaceWorkflowSelection()
    End Sub

    ''' <summary>
    ''' Header changes rebuild the whole shell.
    ''' </summary>
    Private Sub WorkspaceShell_HeaderChanged(sender As Object, e As EventArgs)
        RefreshWorkspaceShell()
    End Sub

#End Region

#Region "Closed Claims Grid & Layout"

    ''' <summary>
    ''' The format indexes assume the ID column is column 0, so column 1 is DOS and column 6 is the
    ''' charge.
    ''' </summary>
    Private Sub GridInit_ClosedClaims()
        GridClosedClaims.AddColumnId("ID")
        GridClosedClaims.AddColumnText("DOS", "DoS", 80, DataGridViewContentAlignment.MiddleRight)
        GridClosedClaims.AddColumnText("PROVIDER", "Provider")
        GridClosedClaims.AddColumnText("DIAG1", "Diag1")
        GridClosedClaims.AddColumnText("DIAG2", "Diag2")
        GridClosedClaims.AddColumnText("DAYS", "Units", 60)
        GridClosedClaims.AddColumnText("TOTALCHARG", "CHARGE", 90, DataGridViewContentAlignment.MiddleRight)

        GridClosedClaims.Columns(1).DefaultCellStyle.Format = "MM/dd/yyyy"
        GridClosedClaims.Columns(6).DefaultCellStyle.Format = "c"
        ApplyClosedClaimsColumnLayout()
    End Sub

    ''' <summary>
    ''' Width takes the larger of the tab page and the tab control minus 8, so the grid is sized
    ''' sensibly even before the page has its final size. The grid height is fixed at 267 and the
    ''' edit button is right-aligned just below it.
    ''' </summary>
    Private Sub LayoutClosedClaimsWorkspace()
        Dim nPadding As Integer = 12
        Dim nButtonGap As Integer = 8
        Dim nWidth As Integer = Math.Max(TabPage4.ClientSize.Width, TabControl1.ClientSize.Width - 8)

        GridClosedClaims.Location = New Point(nPadding, nPadding)
        GridClosedClaims.Size = New Size(nWidth - (nPadding * 2), 267)
        BtEditClaims.Location = New Point(GridClosedClaims.Right - BtEditClaims.Width, GridClosedClaims.Bottom + nButtonGap)
        ApplyClosedClaimsColumnLayout()
    End Sub

    ''' <summary>
    ''' Every visible column is set to Fill with the same weight of 1, so they share the width
    ''' equally, replacing the widths given in GridInit_ClosedClaims.
    ''' </summary>
    Private Sub ApplyClosedClaimsColumnLayout()
        If GridClosedClaims.Columns.Count = 0 Then Return

        For i As Integer = 0 To GridClosedClaims.Columns.Count - 1
            If GridClosedClaims.Columns(i).Visible Then
                GridClosedClaims.Columns(i).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                GridClosedClaims.Columns(i).FillWeight = 1
            End If
        Next
    End Sub

#End Region

#Region "Form"

    ''' <summary>
    ''' For a new patient closed without saving and not a copy, if P_KEY still equals NewPan + 1, so
    ''' no other number was taken since, it is set back to NewPan so the number can be used again. A
    ''' failed update only shows a message.
    ''' </summary>
    Private Sub FrPatientEdit_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If FormMode = C_NEW And lCopy <> True AndAlso IsPatSave <> True Then
            If CInt(Main.DM.GetFirstRow("PAN_KEY order by ID").Item("P_KEY")) = NewPan + 1 Then
                Try
                    Main.DM.Execute("update PAN_KEY set P_KEY=" & NewPan.ToString)
                Catch ex As Exception
                    MsgBox("Error, update PAN_KEY value", CStl(MsgBoxStyle.Exclamation), "Add New Patient")
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Once the form is visible, the cursor is reset and focus goes to the last name.
    ''' </summary>
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        TxLastName.Focus()
    End Sub

    ''' <summary>
    ''' Order matters: the mode-specific settings come first, and the rights-based assignments near
    ''' the end override them, so even a new patient gets claim and payment buttons from ENCLAIM and
    ''' ENPAYNADJ rights. Only BtCoPay stays disabled for a new patient. In edit mode the names and
    ''' date of birth become read-only.
    ''' </summary>
    Private Sub SetControls()
        If FormMode = C_NEW Then
            BtAddClaim.Enabled = True
            BtClaims.Enabled = False
            BtUB04Claim.Enabled = True
            BtWCClaim.Enabled = True
            BtPaynAdj.Enabled = False
            BtTransactions.Enabled = False
            BtCoPay.Enabled = False
            BtEditClaims.Enabled = False
        ElseIf FormMode = C_EDIT Then
            TxFirstName.ReadOnly = True
            TxLastName.ReadOnly = True
            TxMiddleName.ReadOnly = True
            TxDOB.ReadOnly = True
        End If

        If RbInsuranceNo.Checked = True Then
            BtEdit.Enabled = False
            BtDelete.Enabled = False
        Else
            BtEdit.Enabled = True
            BtDelete.Enabled = True
        End If

        ' Choosing no guarantor also clears every guarantor field, so their values are lost when
        ' the option is turned off.
        If RbGrYes.Checked = True Then          'Guarantor
            TxGrLastName.Enabled = True
            TxGrFirstName.Enabled = True
            TxGrMidName.Enabled = True
            TxGrAddress1.Enabled = True
            TxGrAddress2.Enabled = True
            TxGrZipCode.Enabled = True
            TxGrCity.Enabled = True
            CmbGrState.Enabled = True
            TxGrCountry.Enabled = True
        Else
            TxGrLastName.Enabled = False
            TxGrFirstName.Enabled = False
            TxGrMidName.Enabled = False
            TxGrAddress1.Enabled = False
            TxGrAddress2.Enabled = False
            TxGrZipCode.Enabled = False
            TxGrCity.Enabled = False
            CmbGrState.Enabled = False
            TxGrLastName.Text = ""
            TxGrFirstName.Text = ""
            TxGrMidName.Text = ""
            TxGrAddress1.Text = ""
            TxGrAddress2.Text = ""
            TxGrZipCode.Value = 0
            TxGrZipCode.TextExt = ""
            TxGrCity.Text = ""
            CmbGrState.Value = 0
            TxGrCountry.Enabled = False
            TxGrCountry.Text = ""
        End If

        ' Without the document-creator license the whole documents grid is greyed out and its
        ' buttons disabled, whatever the user's rights.
        If Main.LC_DocumentCreator = True Then
            BtDocAdd.Enabled = Main.SC.GetRight("ENPATIENT").CanEdit
            BtDocDelete.Enabled = Main.SC.GetRight("ENPATIENT").CanDelete
        Else
            GrDocs.Enabled = False
            GrDocs.ReadOnly = True
            GrDocs.TableStyles(0).ForeColor = SystemColors.GrayText
            BtOpenDoc.Enabled = False
            BtDocAdd.Enabled = False
            BtDocDelete.Enabled = False
            BsLabel2.Enabled = False
        End If

        If Main.SC.GetRight("ENPATIENT").CanEdit = False Then
            BtEdit.Text = "&View"    'TABLE PATIENT INSURANCE
        End If

        ' For existing patients this replaces the insurance-based Delete state from above with the
        ' ENPATIENT delete right.
        If FormMode <> C_NEW Then
            BtDelete.Enabled = Main.SC.GetRight("ENPATIENT").CanDelete
        End If

        ' These are evaluated last and feed the workflow strip's claim button states.
        BtEditClaims.Enabled = Main.SC.GetRight("ENCLAIM").CanAccess
        BtAddClaim.Enabled = Main.SC.GetRight("ENCLAIM").CanEdit
        BtClaims.Enabled = Main.SC.GetRight("ENCLAIM").CanAccess
        BtUB04Claim.Enabled = Main.SC.GetRight("ENCLAIM").CanEdit
        BtWCClaim.Enabled = Main.SC.GetRight("ENCLAIM").CanEdit

        BtPaynAdj.Enabled = Main.SC.GetRight("ENPAYNADJ").CanAccess
        BtTransactions.Enabled = Main.SC.GetRight("ENPAYNADJ").CanAccess

        If TxNote.Text.Length = 0 Then
            BtPrintNote.Enabled = False
        Else
            BtPrintNote.Enabled = True
        End If

        BtRptSuperBill.Visible = Main.LC_SuperBill
        BtToDoList.Visible = Main.LC_Task_Reminders
    End Sub

    ''' <summary>
    ''' True when the insurance grid is empty or no row of tbInsurance has _ACTIVE equal to "YES"
    ''' after trimming. The grid's row count is used to index table rows, so the two must stay in
    ''' step.
    ''' </summary>
    Private Function IsInsuranceNo() As Boolean
        Dim n As Integer = GrInsurance.RowCount

        If n = 0 Then
            IsInsuranceNo = True
            Exit Function
        End If

        For i As Integer = 0 To n - 1
            If CStr(tbInsurance.Rows(i).Item("_ACTIVE")).Trim.Equals("YES") Then
                IsInsuranceNo = False
                Exit Function
            End If
        Next
        IsInsuranceNo = True
    End Function

#End Region


    ''' <summary>
    ''' Only a saved patient can get a task. On OK the new row is saved and the task data reloaded
    ''' and rechecked; the dialog is disposed either way.
    ''' </summary>
    Private Sub BtToDoList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtToDoList.Click
        If IdPatient < 1 Then Exit Sub

        Dim rw As New TodoListRow
        Dim fr As New FrTodoEdit(C_NEW, Today.Date, rw, IdPatient)
        If fr.ShowDialog() = DialogResult.OK Then
            Main.TD.InitFrTodoList()
            rw = fr.rwTodoList
            Main.TD.SaveNewRow(rw)
            Main.TD.LoadTodoData()
            Main.TD.CheckHighTasks()
        End If
        fr.Dispose()
    End Sub

    ''' <summary>
    ''' Reloads patient data from storage and recalculates the summary.
    ''' </summary>
    Private Sub BtRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtRefresh.Click
        Me.Cursor = Cursors.WaitCursor
        GetPatData()
        CalcSummary()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Failed validation restores the cursor and keeps the form open. Success saves, refreshes the
    ''' patients list and closes with OK.
    ''' </summary>
    Private Sub BtSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtSave.Click
        Me.Cursor = Cursors.WaitCursor
        If ValidateData() = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        SavePatient()
        Main.RF.RefreshData(Main.RF.C_Patients, 1)

        DialogResult = DialogResult.OK
        Close()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtCheckAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtCheckAll.Click
        GrDocs.CheckAll()
    End Sub

    ''' <summary>
    ''' After saving, the current record is unlocked and the patient id, row references and six
    ''' diagnosis combos are cleared, and IsPatSave is reset so FormClosed treats the next entry as
    ''' unsaved. LoadData then runs with IdPatient 0 and the form returns to the demographics tab.
    ''' </summary>
    Private Sub BtSaveAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtSaveAdd.Click
        Me.Cursor = Cursors.WaitCursor
        If ValidateData() = False Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        SavePatient()

        IsPatSave = False
        Main.DM.RecordUnLock(IdPatient, 1)
        IdPatient = 0
        rwPatient1 = Nothing
        rwPatient2 = Nothing
        CmDiag1.Value = -1
        CmDiag2.Value = -1
        CmDiag3.Value = -1
        CmDiag4.Value = -1
        CmDiag5.Value = -1
        CmDiag6.Value = -1

        LoadData()
        TabControl1.SelectedTab = TabPage1
        TxLastName.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Does nothing when no printers are installed; otherwise shows the wait indicator and runs the
    ''' super bill report for this patient.
    ''' </summary>
    Private Sub BtPrint1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtRptSuperBill.Click
        If Main.IsInstalledPrinters() = True Then
            Main.WaitShow()
            Dim frR As New FrSuperBill(IdPatient, False)
            Main.RF.Run(frR)
        End If
    End Sub

    ''' <summary>
    ''' The workflow strip's CMS-1500 claim type routes here.
    ''' </summary>
    Private Sub BtAddClaim_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtAddClaim.Click
        OpenNewClaim(False, False)
    End Sub

End Class
