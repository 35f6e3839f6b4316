''' <summary>
''' A user control that edits one claim service line held in a dpServiceLine object that it shares
''' with its host. The constructor adds the pointer, rendering-provider and split-line controls in
''' code, and FormNew then copies dp into the controls and sets IsLoaded. From that point,
''' value-change handlers recalculate units and dollars and raise events so the host can update
''' totals, add lines or save. SaveData runs ValidateData and then writes the controls back into dp.
''' A selected modifier flagged ISSPLITBILL enables a split flow: SplitLineRequested is raised, and
''' the host calls CreateSplitLineDp to divide the dollars and receive a copied line that carries
''' the paired modifier. ProcessCmdKey sends Enter and Tab to these actions, depending on which
''' field has focus.
''' </summary>
Public Class CtlServiceLine
    ''' <summary>
    ''' Raised after CalculateUnitsOrDays, after any change to the dollars field, and when the line
    ''' is deleted, so the host can recompute claim totals.
    ''' </summary>
    Public Event DollarsValueChanged()
    Public Event IsNotInsurBillChanged()
    Public Event PlaceOfServiceChanged()
    Public Event FromDatePressed()
    Public Event AddServiceLineRequested()
    Public Event SaveRequested()
    ''' <summary>
    ''' Raised only after SaveData succeeds, so dp already holds the screen values when the host
    ''' calls CreateSplitLineDp on the control passed here.
    ''' </summary>
    Public Event SplitLineRequested(ByVal serviceLine As CtlServiceLine)
    Public Event AnesthesiaProcedureSelected(ByVal serviceLine As CtlServiceLine)
    ''' <summary>
    ''' Raised when Enter is pressed in the dollars field while the selected procedure is marked
    ''' ISANESTHESIA.
    ''' </summary>
    Public Event AnesthesiaTimeEntryRequested(ByVal serviceLine As CtlServiceLine)
    Public Event BillImpactingChanged()
    ''' <summary>
    ''' True when the line is expanded to 112 pixels and false when it is collapsed to 40 pixels.
    ''' ToggleLine flips it, and the SizeChanged handler uses it to reapply the height.
    ''' </summary>
    Dim IsExpand As Boolean = False

    Dim IsDataChanged As Boolean
    Dim rwInsur As DataRow
    ''' <summary>
    ''' Stays false until FormNew has assigned every control value. Most change handlers check it,
    ''' so values set during loading do not start recalculation or raise bill events.
    ''' </summary>
    Dim IsLoaded As Boolean
    ''' <summary>
    ''' Created together with the pointer combos. SetControls uses it to show the selected procedure
    ''' text over CmProcCode, so InitializePointerSelectors must run before SetControls.
    ''' </summary>
    Dim PointerToolTip As ToolTip
    Dim CmPointer1 As ComboBox
    Dim CmPointer2 As ComboBox
    Dim CmPointer3 As ComboBox
    Dim CmPointer4 As ComboBox
    Dim LbRenderingProvider As BsLabel
    Dim CmRenderingProvider As spCmbOtherProvider
    Dim BtCreateSplitLine As Button
    ''' <summary>
    ''' The host holds the same object. SaveData writes the screen values into it, and
    ''' CreateSplitLineDp changes its Dollars directly.
    ''' </summary>
    Public dp As dpServiceLine
    ''' <summary>
    ''' Copied from the selected procedure row's IsNotBill flag each time SetControls runs while
    ''' loaded.
    ''' </summary>
    Public IsNotInsurBill As Boolean = False
    Dim FormMode As Integer
    ''' <summary>
    ''' Set when an existing line (IdTransact above 0) is deleted. That control is hidden rather
    ''' than disposed, so the host can still find it and act on the deletion.
    ''' </summary>
    Public IsDeleted As Boolean = False
    Dim _IsPaperClaim As Boolean = False
    Dim _IsClaimNoInsur As Boolean = False
    ''' <summary>
    ''' The modifier unit total added in the last anesthesia calculation. It is subtracted before
    ''' the current total is added, so repeated recalculation does not keep adding the same
    ''' adjustment.
    ''' </summary>
    Dim LastAppliedModifierUnitAdjustment As Decimal = 0
    ''' <summary>
    ''' Tracks which procedure the adjustment above belongs to. A change of procedure resets the
    ''' adjustment to 0.
    ''' </summary>
    Dim LastCalculatedProcedureId As Integer = 0
    ''' <summary>
    ''' Set after a Tab press from a modifier triggers a split request, so later Tab presses move
    ''' normally. Any modifier change clears it.
    ''' </summary>
    Dim SplitLinePrompted As Boolean = False
    ''' <summary>
    ''' Kept equal to CmServPlace.Value by CmServPlace_ValueChanged.
    ''' </summary>
    Public IdServPlace As Integer = 0
    Public Property IsClaimNoInsur() As Boolean
        Get
            Return _IsClaimNoInsur
        End Get
        Set(ByVal newValue As Boolean)
            _IsClaimNoInsur = newValue
        End Set
    End Property
    Public Property IsPaperClaim() As Boolean
        Get
            Return _IsPaperClaim
        End Get
        Set(ByVal newValue As Boolean)
            _IsPaperClaim = newValue
        End Set
    End Property
    Private Sub BtToggle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtToggle.Click
        ToggleLine()
    End Sub
    ''' <summary>
    ''' Flips the expanded state. When bIsExpand is True, the line ends up expanded whatever its
    ''' state was before. For example, an expanded line flips to collapsed and is then forced back
    ''' to expanded. ValidateData uses this so that missing fields are visible.
    ''' </summary>
    Public Sub ToggleLine(Optional ByVal bIsExpand As Boolean = False)
        IsExpand = Not IsExpand
        If bIsExpand Then
            IsExpand = True
        End If
        If IsExpand Then
            ' These two heights must match the ones in CtlServiceLine_SizeChanged, which reapplies
            ' them on every resize.
            Me.Height = 112
            BtToggle.Text = "-"
        Else
            Me.Height = 40
            BtToggle.Text = "+"
        End If
    End Sub


    Private Sub BtToggle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtToggle.GotFocus
        ' While the From date still holds the value that ValidateData reports as empty, focus is
        ' sent back to it. Its GotFocus handler then fills in today.
        If TxDateFrom.Value = #12/30/1899# Then
            TxDateFrom.Focus()
        End If
    End Sub
    Private Sub BtToggle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtToggle.LostFocus
    End Sub
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        ' Saved lines are only hidden and flagged, so the host can still act on the removal. Lines
        ' that were never saved are disposed outright. In both cases DollarsValueChanged lets the
        ' host drop the amount from its totals.
        If MsgBox("Are you sure you want to delete this service line?", MsgBoxStyle.YesNo, Main.C_MED) = MsgBoxResult.Yes Then
            If (dp.IdTransact > 0) Then
                IsDeleted = True
                Me.Hide()
            Else
                Me.Dispose()
            End If

            RaiseEvent DollarsValueChanged()

        End If
    End Sub
    ''' <summary>
    ''' dp is assigned first because FormNew and the code it calls read from it. Lines that already
    ''' have a procedure allow inactive codes, so a stored code that has since been deactivated can
    ''' still be shown.
    ''' </summary>
    Public Sub New(ByVal dp As dpServiceLine)
        Me.dp = dp
        InitializeComponent()

        If Me.dp.IdProcedure > 0 Then
            CmProcCode.AllowInActive = True
        Else
            CmProcCode.AllowInActive = False
        End If

        ' Without the edit right, every designer control is disabled. The rendering-provider combo
        ' is created after this loop, so it applies the same right to itself.
        If Not Main.SC.GetRight("ENCLAIM").CanEdit Then
            For Each ctl As Control In Me.Controls
                ctl.Enabled = False
            Next
        End If

        ' These create controls that FormNew fills in (the rendering provider and pointer combos),
        ' so they must run before FormNew. ConfigureModernLayout runs last so it can position
        ' them.
        InitializePointerSelectors()
        InitializeRenderingProviderSelector()
        InitializeSplitLineButton()
        FormNew()
        ConfigureModernLayout()
        ' Removing the handler before adding it keeps exactly one Paint subscription.
        RemoveHandler Me.Paint, AddressOf PaintModernRowDivider
        AddHandler Me.Paint, AddressOf PaintModernRowDivider

    End Sub
    ''' <summary>
    ''' Reloads the lookup lists before any Value is assigned, so the assigned IDs can find their
    ''' items. It then copies dp into the controls and resolves the insurance row that
    ''' CalculateUnitsOrDays uses for default modifiers.
    ''' </summary>
    Private Sub FormNew()
        CmModif1.ReloadData()
        CmModif2.ReloadData()
        CmModif3.ReloadData()
        CmModif4.ReloadData()
        CmServPlace.ReloadData()
        CmRenderingProvider.ReloadData()
        If Not dp Is Nothing Then

            TxEMG.Text = dp.EMG.Trim
            TxFamilyPlan.Text = dp.FamilyPlan.Trim
            TxDateFrom.Value = dp.ServFrom
            TxDateTo.Value = dp.ServTo

            Ch1.Checked = dp.IsPointer1
            Ch2.Checked = dp.IsPointer2
            Ch3.Checked = dp.IsPointer3
            Ch4.Checked = dp.IsPointer4
            Ch5.Checked = dp.IsPointer5
            Ch6.Checked = dp.IsPointer6
            ChG.Checked = dp.IsPointerG
            ChH.Checked = dp.IsPointerH
            ChI.Checked = dp.IsPointerI
            ChJ.Checked = dp.IsPointerJ
            ChK.Checked = dp.IsPointerK
            ChL.Checked = dp.IsPointerL

            CmModif1.Value = dp.IdModA
            CmModif2.Value = dp.IdModB
            CmModif3.Value = dp.IdModC
            CmModif4.Value = dp.IdModD
            CmProcCode.Value = dp.IdProcedure
            CmServPlace.Value = dp.IdServPlace
            TxUnitsOrDays.Value = dp.Units
            TxUnitsDollar.Value = dp.Dollars
            TxNDCUnits.Text = dp.NDCUnits.Trim
            TxNote.Text = dp.Note.Trim
            TxPatientCount.Text = dp.PatientCount
            TxRXNo.Text = dp.RxNo.Trim
            IsDataChanged = False
            Dim rwInsurDetail As DataRow
            ' IdInsur is looked up first in the insurance table. If no row is found there, it is
            ' looked up as an insurance-detail row, and that row's IDINSUR gives the insurance
            ' row. When both lookups fail, rwInsur stays Nothing.
            If dp.IdInsur > 0 Then
                rwInsur = Main.DM.Insur.GetRowById(dp.IdInsur)
                If rwInsur Is Nothing Then
                    rwInsurDetail = Main.DM.InsurDetails.GetRowById(dp.IdInsur)
                    If Not rwInsurDetail Is Nothing Then
                        rwInsur = Main.DM.Insur.GetRowById(rwInsurDetail("IDINSUR"))
                    End If
                End If
            End If
            ChIsSupervising.Checked = dp.IsSupervising
            CmRenderingProvider.Value = dp.IdRenderingProvider
            BtToggle.Text = "+"
            ' Y or Yes selects Yes, and N or No selects No. Any other stored value selects the blank item.
            Select Case (dp.Hospice.Trim.ToUpper.Equals("Y") OrElse dp.Hospice.Trim.ToUpper.Equals("YES"))
                Case True
                    CmIsHospice.SelectedIndex = 1
                Case False
                    Select Case (dp.Hospice.Trim.ToUpper.Equals("N") OrElse dp.Hospice.Trim.ToUpper.Equals("NO"))
                        Case True
                            CmIsHospice.SelectedIndex = 2
                        Case False
                            CmIsHospice.SelectedIndex = 0
                    End Select
            End Select
            ' Set before the three calls below because SetControls does nothing while IsLoaded is
            ' false. It is set only after the value assignments, so their change events do not
            ' start recalculation.
            IsLoaded = True
            LoadPointerSelectionsFromData()
            SetControls()
            SetSplitLineButtonState()
        End If
    End Sub
    ''' <summary>
    ''' Lays out the first row at y=8 (dates, procedure, four modifiers, four pointers, units,
    ''' dollars, and the delete and toggle buttons), which fits inside the collapsed 40-pixel
    ''' height. The rows at y=47 to 92 are only visible when the line is expanded to 112. Tab
    ''' indexes 0 to 12 follow the first row from left to right.
    ''' </summary>
    Private Sub ConfigureModernLayout()
        Me.Width = 1018
        Me.Height = 40
        Me.Margin = New Padding(0, 0, 0, 4)
        Me.BackColor = Color.FromArgb(252, 253, 255)
        Me.BorderStyle = BorderStyle.FixedSingle

        TxDateFrom.Location = New Point(8, 8)
        TxDateFrom.Size = New Size(68, 20)
        TxDateTo.Location = New Point(82, 8)
        TxDateTo.Size = New Size(68, 20)
        CmProcCode.Location = New Point(156, 8)
        CmProcCode.Size = New Size(230, 21)
        CmProcCode.DropDownWidth = 560
        CmProcCode.Col1Width = 72

        CmModif1.Location = New Point(392, 8)
        CmModif1.Size = New Size(40, 21)
        CmModif2.Location = New Point(438, 8)
        CmModif2.Size = New Size(40, 21)
        CmModif3.Location = New Point(484, 8)
        CmModif3.Size = New Size(40, 21)
        CmModif4.Location = New Point(530, 8)
        CmModif4.Size = New Size(40, 21)

        TxDateFrom.TabIndex = 0
        TxDateTo.TabIndex = 1
        CmProcCode.TabIndex = 2
        CmModif1.TabIndex = 3
        CmModif2.TabIndex = 4
        CmModif3.TabIndex = 5
        CmModif4.TabIndex = 6
        CmPointer1.TabIndex = 7
        CmPointer2.TabIndex = 8
        CmPointer3.TabIndex = 9
        CmPointer4.TabIndex = 10
        TxUnitsOrDays.TabIndex = 11
        TxUnitsDollar.TabIndex = 12

        CmPointer1.Location = New Point(578, 8)
        CmPointer1.Size = New Size(40, 21)
        CmPointer2.Location = New Point(622, 8)
        CmPointer2.Size = New Size(40, 21)
        CmPointer3.Location = New Point(666, 8)
        CmPointer3.Size = New Size(40, 21)
        CmPointer4.Location = New Point(710, 8)
        CmPointer4.Size = New Size(40, 21)
        TxUnitsOrDays.Location = New Point(758, 8)
        TxUnitsOrDays.Size = New Size(56, 20)
        TxUnitsDollar.Location = New Point(822, 8)
        TxUnitsDollar.Size = New Size(76, 20)
        BtClose.Location = New Point(908, 7)
        BtClose.Size = New Size(26, 24)
        BtClose.Text = "x"
        BtToggle.Location = New Point(940, 7)
        BtToggle.Size = New Size(26, 24)
        BtToggle.Text = "+"
        ' The twelve pointer checkboxes are hidden and kept out of the tab order because the
        ' pointer combos replace them for input. FormNew still sets their Checked state from dp.
        For Each ch As CheckBox In {Ch1, Ch2, Ch3, Ch4, Ch5, Ch6, ChG, ChH, ChI, ChJ, ChK, ChL}
            ch.Visible = False
            ch.TabStop = False
        Next

        BsLabel8.Location = New Point(8, 47)
        TxNDCUnits.Location = New Point(8, 63)
        TxNDCUnits.Size = New Size(130, 20)
        Label1.Location = New Point(150, 47)
        CmServPlace.Location = New Point(150, 63)
        CmServPlace.Size = New Size(70, 21)
        BsLabel2.Location = New Point(230, 47)
        TxRXNo.Location = New Point(230, 63)
        TxRXNo.Size = New Size(100, 20)
        Label4.Location = New Point(340, 47)
        TxEMG.Location = New Point(340, 63)
        TxEMG.Size = New Size(100, 20)
        BsFamilyPlan.Location = New Point(450, 47)
        TxFamilyPlan.Location = New Point(450, 63)
        TxFamilyPlan.Size = New Size(120, 20)
        BsLabel10.Location = New Point(580, 47)
        TxNote.Location = New Point(580, 63)
        TxNote.Size = New Size(260, 20)

        BsLabel1.Location = New Point(8, 92)
        TxPatientCount.Location = New Point(50, 89)
        TxPatientCount.Size = New Size(70, 20)
        LbRenderingProvider.Location = New Point(150, 92)
        CmRenderingProvider.Location = New Point(215, 89)
        CmRenderingProvider.Size = New Size(220, 21)
        ChIsSupervising.Location = New Point(450, 91)
        BsLabel3.Location = New Point(630, 92)
        CmIsHospice.Location = New Point(690, 89)
        CmIsHospice.Size = New Size(110, 21)
        BtCreateSplitLine.Location = New Point(815, 88)
        BtCreateSplitLine.Size = New Size(145, 23)


    End Sub
    ''' <summary>
    ''' Draws a one-pixel divider along the bottom edge. Because it uses the current Height, it
    ''' follows the line as it expands and collapses.
    ''' </summary>
    Private Sub PaintModernRowDivider(ByVal sender As Object, ByVal e As PaintEventArgs)
        Using pen As New Pen(Color.FromArgb(218, 224, 232))
            e.Graphics.DrawLine(pen, 0, Me.Height - 1, Me.Width - 1, Me.Height - 1)
        End Using

    End Sub
    Public Sub FocusPrimaryEntryField()
        TxDateFrom.Focus()

    End Sub
    ''' <summary>
    ''' The Nothing check makes the combos and the tooltip get created only once, even if this is
    ''' called again.
    ''' </summary>
    Private Sub InitializePointerSelectors()
        If CmPointer1 Is Nothing Then
            PointerToolTip = New ToolTip
            CmPointer1 = CreatePointerSelector("CmPointer1")
            CmPointer2 = CreatePointerSelector("CmPointer2")
            CmPointer3 = CreatePointerSelector("CmPointer3")
            CmPointer4 = CreatePointerSelector("CmPointer4")
            Me.Controls.Add(CmPointer1)
            Me.Controls.Add(CmPointer2)
            Me.Controls.Add(CmPointer3)
            Me.Controls.Add(CmPointer4)
        End If
    End Sub
    ''' <summary>
    ''' Creates the rendering-provider label and combo once. An empty value is allowed, and no items
    ''' can be added or edited from this line.
    ''' </summary>
    Private Sub InitializeRenderingProviderSelector()
        If CmRenderingProvider Is Nothing Then
            LbRenderingProvider = New BsLabel
            LbRenderingProvider.Name = "LbRenderingProvider"
            LbRenderingProvider.Text = "Rendering"
            LbRenderingProvider.AutoSize = True
            LbRenderingProvider.TextAlign = ContentAlignment.MiddleLeft
            CmRenderingProvider = New spCmbOtherProvider
            CmRenderingProvider.Name = "CmRenderingProvider"
            CmRenderingProvider.AllowAllProviders = False
            CmRenderingProvider.AllowAddItem = False
            CmRenderingProvider.AllowEditItem = False
            CmRenderingProvider.AllowEmptyValue = True
            CmRenderingProvider.IsGreenEmptyAlways = False
            CmRenderingProvider.IsMandatory = False
            CmRenderingProvider.TabIndex = 25
            CmRenderingProvider.Enabled = Main.SC.GetRight("ENCLAIM").CanEdit
            Me.Controls.Add(LbRenderingProvider)
            Me.Controls.Add(CmRenderingProvider)
        End If
    End Sub
    ''' <summary>
    ''' The button starts hidden and disabled. SetSplitLineButtonState shows it only when a
    ''' split-billing modifier is selected.
    ''' </summary>
    Private Sub InitializeSplitLineButton()
        If BtCreateSplitLine Is Nothing Then
            BtCreateSplitLine = New Button
            BtCreateSplitLine.Name = "BtCreateSplitLine"
            BtCreateSplitLine.Text = "Create Split Line"
            BtCreateSplitLine.FlatStyle = FlatStyle.Flat
            BtCreateSplitLine.Visible = False
            BtCreateSplitLine.Enabled = False
            AddHandler BtCreateSplitLine.Click, AddressOf BtCreateSplitLine_Click
            Me.Controls.Add(BtCreateSplitLine)
        End If
    End Sub
    ''' <summary>
    ''' Saves first so the host copies current values. If validation fails, no split is requested.
    ''' </summary>
    Private Sub BtCreateSplitLine_Click(ByVal sender As Object, ByVal e As EventArgs)
        If SaveData() Then
            RaiseEvent SplitLineRequested(Me)
        End If
    End Sub
    ''' <summary>
    ''' Each combo holds 13 items: a blank at index 0, then the letters A to L. DropDownList style
    ''' limits input to these items, and the blank item is selected at first.
    ''' </summary>
    Private Function CreatePointerSelector(ByVal name As String) As ComboBox
        Dim cm As New ComboBox
        cm.Name = name
        cm.DropDownStyle = ComboBoxStyle.DropDownList
        cm.FlatStyle = FlatStyle.Popup
        cm.Font = New Font("Microsoft Sans Serif", 8.25!, FontStyle.Regular)
        cm.Items.Add("")
        For Each code As String In {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L"}
            cm.Items.Add(code)
        Next
        cm.SelectedIndex = 0
        Return cm
    End Function
    ''' <summary>
    ''' Fills the four combos from the twelve dp flags in letter order. For example, flags B, D and
    ''' G give B, D, G and a blank. When no flag is set, each diagnosis 1 to 4 that has an ID
    ''' supplies a default letter, so IdDiagnos1 and IdDiagnos3 give A and C. Only the first four
    ''' letters found are shown.
    ''' </summary>
    Private Sub LoadPointerSelectionsFromData()
        Dim pointerCodes As New List(Of String)(GetSelectedPointersFromFlags())
        ' The combos are cleared first so that selections from an earlier load do not remain in
        ' slots the new list does not reach.
        CmPointer1.SelectedItem = ""
        CmPointer2.SelectedItem = ""
        CmPointer3.SelectedItem = ""
        CmPointer4.SelectedItem = ""
        If pointerCodes.Count = 0 Then pointerCodes.AddRange(GetDefaultPointerCodes())
        Dim cms() As ComboBox = {CmPointer1, CmPointer2, CmPointer3, CmPointer4}
        For i As Integer = 0 To Math.Min(pointerCodes.Count, cms.Length) - 1
            cms(i).SelectedItem = pointerCodes(i)
        Next
    End Sub
    Public Sub RefreshPointerSelectionsFromData()
        LoadPointerSelectionsFromData()
    End Sub
    Private Function GetSelectedPointersFromFlags() As List(Of String)
        Dim pointerCodes As New List(Of String)
        If dp.IsPointer1 Then pointerCodes.Add("A")
        If dp.IsPointer2 Then pointerCodes.Add("B")
        If dp.IsPointer3 Then pointerCodes.Add("C")
        If dp.IsPointer4 Then pointerCodes.Add("D")
        If dp.IsPointer5 Then pointerCodes.Add("E")
        If dp.IsPointer6 Then pointerCodes.Add("F")
        If dp.IsPointerG Then pointerCodes.Add("G")
        If dp.IsPointerH Then pointerCodes.Add("H")
        If dp.IsPointerI Then pointerCodes.Add("I")
        If dp.IsPointerJ Then pointerCodes.Add("J")
        If dp.IsPointerK Then pointerCodes.Add("K")
        If dp.IsPointerL Then pointerCodes.Add("L")
        Return pointerCodes
    End Function
    Private Function GetDefaultPointerCodes() As List(Of String)
        Dim pointerCodes As New List(Of String)
        If dp.IdDiagnos1 > 0 Then pointerCodes.Add("A")
        If dp.IdDiagnos2 > 0 Then pointerCodes.Add("B")
        If dp.IdDiagnos3 > 0 Then pointerCodes.Add("C")
        If dp.IdDiagnos4 > 0 Then pointerCodes.Add("D")
        Return pointerCodes
    End Function
    ''' <summary>
    ''' Clears all twelve flags and then sets only the letters chosen in the combos, so after a save
    ''' the flags match the combo selections exactly.
    ''' </summary>
    Private Sub ApplyPointerSelectionsToFlags()
        dp.IsPointer1 = False
        dp.IsPointer2 = False
        dp.IsPointer3 = False
        dp.IsPointer4 = False
        dp.IsPointer5 = False
        dp.IsPointer6 = False
        dp.IsPointerG = False
        dp.IsPointerH = False
        dp.IsPointerI = False
        dp.IsPointerJ = False
        dp.IsPointerK = False
        dp.IsPointerL = False
        For Each pointerCode As String In GetSelectedPointerCodes()
            Select Case pointerCode
                Case "A"
                    dp.IsPointer1 = True
                Case "B"
                    dp.IsPointer2 = True
                Case "C"
                    dp.IsPointer3 = True
                Case "D"
                    dp.IsPointer4 = True
                Case "E"
                    dp.IsPointer5 = True
                Case "F"
                    dp.IsPointer6 = True
                Case "G"
                    dp.IsPointerG = True
                Case "H"
                    dp.IsPointerH = True
                Case "I"
                    dp.IsPointerI = True
                Case "J"
                    dp.IsPointerJ = True
                Case "K"
                    dp.IsPointerK = True
                Case "L"
                    dp.IsPointerL = True
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Reads the four combos in order, trims and upper-cases each value, and skips blanks and
    ''' repeats. For example, B, blank, B, A gives the list B, A.
    ''' </summary>
    Private Function GetSelectedPointerCodes() As List(Of String)
        Dim pointerCodes As New List(Of String)
        Dim cms() As ComboBox = {CmPointer1, CmPointer2, CmPointer3, CmPointer4}
        For Each cm As ComboBox In cms
            Dim pointerCode As String = cm.Text.Trim.ToUpper
            If pointerCode <> "" AndAlso Not pointerCodes.Contains(pointerCode) Then pointerCodes.Add(pointerCode)
        Next
        Return pointerCodes
    End Function
    ''' <summary>
    ''' Enter is checked in priority order: anesthesia time entry from the dollars field, then the
    ''' add-line shortcut, then moving to the next field. Tab first offers a split from a modifier
    ''' field, then raises SaveRequested from the dollars field. Returning True consumes the key.
    ''' Any other key, or a case where none of these apply, goes to the base handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            If TxUnitsDollar.Focused AndAlso IsAnesthesiaProcedure() Then
                RaiseEvent AnesthesiaTimeEntryRequested(Me)
                Return True
            ElseIf ShouldHandleEnterShortcut() Then
                RaiseEvent AddServiceLineRequested()
                Return True
            ElseIf ShouldTreatEnterAsTab() Then
                Dim activeControl As Control = GetCurrentInputControl()
                ' Moves forward through tab stops, including nested controls, and wraps around.
                ' The key is consumed only if the move succeeds.
                If Not activeControl Is Nothing AndAlso Me.SelectNextControl(activeControl, True, True, True, True) Then Return True
            End If
        End If
        If keyData = Keys.Tab Then
            ' Because of AndAlso, SaveData is called only when a split is configured. If the save
            ' fails, Tab falls through to the dollars check and normal handling.
            If ShouldPromptSplitLineOnTab() AndAlso SaveData() Then
                SplitLinePrompted = True
                RaiseEvent SplitLineRequested(Me)
                Return True
            End If
            If TxUnitsDollar.Focused Then
                RaiseEvent SaveRequested()
                Return True
            End If
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' Applies only once per modifier change and only while focus is on one of the four modifier
    ''' combos. The split values read here are discarded, since only the yes-or-no answer is needed.
    ''' </summary>
    Private Function ShouldPromptSplitLineOnTab() As Boolean
        If SplitLinePrompted Then Return False
        Dim activeControl As Control = GetCurrentInputControl()
        If Not (activeControl Is CmModif1 OrElse activeControl Is CmModif2 OrElse activeControl Is CmModif3 OrElse activeControl Is CmModif4) Then Return False
        Dim nPairedModifierId As Integer = 0
        Dim nPrimaryPercent As Decimal = 0
        Dim nSecondaryPercent As Decimal = 0
        Dim bSecondaryProviderRequired As Boolean = False
        Return GetSplitBillingConfig(nPairedModifierId, nPrimaryPercent, nSecondaryPercent, bSecondaryProviderRequired)
    End Function
    ''' <summary>
    ''' Needs a procedure to be selected. It then applies when focus is anywhere in the first row
    ''' after the dates, including controls nested inside the procedure combo.
    ''' </summary>
    Private Function ShouldHandleEnterShortcut() As Boolean
        If CmProcCode.Value <= 0 Then Return False
        Dim activeControl As Control = GetCurrentInputControl()
        If activeControl Is Nothing Then Return False
        Return IsSameOrChildControl(activeControl, CmProcCode) OrElse activeControl Is CmModif1 OrElse activeControl Is CmModif2 OrElse activeControl Is CmModif3 OrElse activeControl Is CmModif4 OrElse activeControl Is CmPointer1 OrElse activeControl Is CmPointer2 OrElse activeControl Is CmPointer3 OrElse activeControl Is CmPointer4 OrElse activeControl Is TxUnitsOrDays OrElse activeControl Is TxUnitsDollar
    End Function
    ''' <summary>
    ''' Dates always treat Enter as Tab. Inside the procedure combo, Enter acts as Tab only while no
    ''' procedure is chosen. Once one is chosen, ShouldHandleEnterShortcut is checked first and
    ''' takes the key.
    ''' </summary>
    Private Function ShouldTreatEnterAsTab() As Boolean
        Dim activeControl As Control = GetCurrentInputControl()
        If activeControl Is Nothing Then Return False
        If activeControl Is TxDateFrom OrElse activeControl Is TxDateTo Then Return True
        Return IsSameOrChildControl(activeControl, CmProcCode) AndAlso CmProcCode.Value <= 0
    End Function
    ''' <summary>
    ''' When the active control is a composite user control that holds the focus, this descends to
    ''' the focused inner control, so identity checks against the combos can see where the focus
    ''' really is.
    ''' </summary>
    Private Function GetCurrentInputControl() As Control
        If Me.ActiveControl Is Nothing Then Return Nothing
        If TypeOf Me.ActiveControl Is UserControl AndAlso Me.ActiveControl.ContainsFocus Then
            Return GetFocusedChild(Me.ActiveControl)
        End If
        Return Me.ActiveControl
    End Function
    ''' <summary>
    ''' Walks down through the focused child controls. If no child is focused, the parent itself is
    ''' returned.
    ''' </summary>
    Private Function GetFocusedChild(ByVal parent As Control) As Control
        For Each child As Control In parent.Controls
            If child.Focused Then Return child
            If child.ContainsFocus Then Return GetFocusedChild(child)
        Next
        Return parent
    End Function
    ''' <summary>
    ''' Control.Contains checks all descendants, so a text box inside the procedure combo counts as
    ''' the combo.
    ''' </summary>
    Private Function IsSameOrChildControl(ByVal active As Control, ByVal target As Control) As Boolean
        If active Is target Then Return True
        Return target.Contains(active)
    End Function
    Private Sub ConfigurePointerButton(ByVal ch As CheckBox, ByVal text As String, ByVal x As Integer, ByVal y As Integer)
        ch.Appearance = Appearance.Button
        ch.Text = text
        ch.TextAlign = ContentAlignment.MiddleCenter
        ch.AutoSize = False
        ch.Location = New Point(x, y)
        ch.Size = New Size(24, 24)
    End Sub
    ''' <summary>
    ''' Does nothing until the line is loaded. It then updates IsNotInsurBill and the procedure
    ''' tooltip, tells the host the bill flag may have changed, and refreshes the split button.
    ''' </summary>
    Public Sub SetControls()
        If IsLoaded Then
            If CmProcCode.rwData.IsNotBill Then
                IsNotInsurBill = True
            Else
                IsNotInsurBill = False
            End If
            PointerToolTip.SetToolTip(CmProcCode, CmProcCode.ValueText)
            RaiseEvent IsNotInsurBillChanged()
            SetSplitLineButtonState()
        End If
    End Sub

    ''' <summary>
    ''' Nothing is written when validation fails. On success, every field, including the rebuilt
    ''' pointer flags, is written to dp. A blank patient count is stored as 0; any other text is
    ''' assigned to PatientCount as it is.
    ''' </summary>
    Public Function SaveData() As Boolean
        If Not ValidateData() Then Return False

        dp.EMG = TxEMG.Text
        dp.FamilyPlan = TxFamilyPlan.Text
        dp.ServFrom = TxDateFrom.Value
        dp.ServTo = TxDateTo.Value
        ApplyPointerSelectionsToFlags()

        dp.IdModA = CmModif1.Value
        dp.IdModB = CmModif2.Value
        dp.IdModC = CmModif3.Value
        dp.IdModD = CmModif4.Value
        dp.IdProcedure = CmProcCode.Value
        dp.IdRenderingProvider = CmRenderingProvider.Value
        dp.IdServPlace = CmServPlace.Value
        dp.Units = TxUnitsOrDays.Value
        dp.Dollars = TxUnitsDollar.Value
        dp.NDCUnits = TxNDCUnits.Text.Trim
        dp.Note = TxNote.Text.Trim
        If TxPatientCount.Text.Trim = "" Then
            dp.PatientCount = 0
        Else
            dp.PatientCount = TxPatientCount.Text
        End If
        dp.RxNo = TxRXNo.Text.Trim
        dp.IsSupervising = ChIsSupervising.Checked

        ' Stores the text of the selected item. FormNew maps Y/YES and N/NO back to items 1 and 2,
        ' and anything else to the blank item.
        dp.Hospice = CmIsHospice.SelectedItem.ToString

        IsDataChanged = False
        Return True
    End Function

    ''' <summary>
    ''' A units change recalculates dollars. CalculateUnitsOrDays writes TxUnitsOrDays.Value again,
    ''' which can raise this event again.
    ''' </summary>
    Private Sub TxUnitsOrDays_ValueChanged() Handles TxUnitsOrDays.ValueChanged
        If IsLoaded Then
            RaiseEvent BillImpactingChanged()
            CalculateUnitsOrDays()
        End If
    End Sub
    ''' <summary>
    ''' The steps run in this order so that units, dollars and modifier defaults are up to date
    ''' before the bill flag and split button are refreshed. The anesthesia event comes last so the
    ''' host sees the recalculated line.
    ''' </summary>
    Private Sub CmProcCode_ValueChanged() Handles CmProcCode.ValueChanged
        If IsLoaded Then
            RaiseEvent BillImpactingChanged()
            CalculateUnitsOrDays()
            SetControls()
            SetSplitLineButtonState()
            If IsAnesthesiaProcedure() Then RaiseEvent AnesthesiaProcedureSelected(Me)
        End If
    End Sub
    Private Sub TxDateTo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxDateTo.GotFocus
        ' An empty To date is filled with the From date when it gets focus, as long as the From
        ' date has been set.
        If TxDateTo.Value = #12/30/1899# AndAlso TxDateFrom.Value <> #12/30/1899# Then
            TxDateTo.Value = TxDateFrom.Value
        End If
    End Sub
    Private Sub TxDateFrom_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxDateFrom.GotFocus
        If TxDateFrom.Value = #12/30/1899# Then
            TxDateFrom.Value = Today
        End If
    End Sub
    Public Sub RefreshDataModifier()
        CmModif1.ReloadData(True)
        CmModif2.ReloadData(True)
        CmModif3.ReloadData(True)
        CmModif4.ReloadData(True)

    End Sub
    ''' <summary>
    ''' Anesthesia units include the UNITADJ of all four modifiers, so any modifier change
    ''' recalculates them. Clearing SplitLinePrompted lets a newly chosen split modifier trigger the
    ''' Tab prompt again.
    ''' </summary>
    Private Sub CmModif_ValueChanged() Handles CmModif1.ValueChanged, CmModif2.ValueChanged, CmModif3.ValueChanged, CmModif4.ValueChanged
        If IsLoaded AndAlso IsAnesthesiaProcedure() Then
            CalculateUnitsOrDays()
        End If
        If IsLoaded Then
            RaiseEvent BillImpactingChanged()
            SetSplitLineButtonState()
            SplitLinePrompted = False
        End If

    End Sub
    ''' <summary>
    ''' The button is shown whenever a valid split configuration exists, but it is enabled only when
    ''' the user also has the edit right.
    ''' </summary>
    Private Sub SetSplitLineButtonState()
        If Not BtCreateSplitLine Is Nothing Then
            Dim nPairedModifierId As Integer = 0
            Dim nPrimaryPercent As Decimal = 0
            Dim nSecondaryPercent As Decimal = 0
            Dim bSecondaryProviderRequired As Boolean = False
            Dim bCanSplit As Boolean = GetSplitBillingConfig(nPairedModifierId, nPrimaryPercent, nSecondaryPercent, bSecondaryProviderRequired)
            BtCreateSplitLine.Visible = bCanSplit
            BtCreateSplitLine.Enabled = bCanSplit AndAlso Main.SC.GetRight("ENCLAIM").CanEdit
        End If
    End Sub
    ''' <summary>
    ''' Returns Nothing when no valid split modifier is selected, or when a secondary provider is
    ''' required but none was given. With 150.00 and PRIMSPLITPCT 60, this line keeps 90.00 and the
    ''' copy gets 60.00. Each amount is rounded separately with Decimal.Round, which rounds halves
    ''' to the even digit. A percent of 0 leaves the full amount on both lines. The copy gets
    ''' IdTransact 0, the secondary provider and the paired modifier.
    ''' </summary>
    Public Function CreateSplitLineDp(ByVal nSecondaryProviderId As Integer) As dpServiceLine
        Dim nPairedModifierId As Integer = 0
        Dim nPrimaryPercent As Decimal = 0
        Dim nSecondaryPercent As Decimal = 0
        Dim bSecondaryProviderRequired As Boolean = False
        If Not GetSplitBillingConfig(nPairedModifierId, nPrimaryPercent, nSecondaryPercent, bSecondaryProviderRequired) Then Return Nothing
        If bSecondaryProviderRequired AndAlso nSecondaryProviderId <= 0 Then Return Nothing
        Dim nTotalDollars As Decimal = TxUnitsDollar.Value
        Dim primaryDollars As Decimal = nTotalDollars
        Dim secondaryDollars As Decimal = nTotalDollars
        Dim splitDp As dpServiceLine = CopyServiceLineDp(dp)

        If nPrimaryPercent > 0 Then
            primaryDollars = Decimal.Round(nTotalDollars * nPrimaryPercent / 100, 2)
            secondaryDollars = Decimal.Round(nTotalDollars * (100 - nPrimaryPercent) / 100, 2)
        End If
        TxUnitsDollar.Value = primaryDollars
        dp.Dollars = primaryDollars
        splitDp.IdTransact = 0
        splitDp.Dollars = secondaryDollars
        splitDp.IdRenderingProvider = nSecondaryProviderId
        ReplaceSplitModifier(splitDp, nPairedModifierId)
        Return splitDp
    End Function
    ''' <summary>
    ''' Only the first modifier slot, in order 1 to 4, whose row is flagged ISSPLITBILL is used.
    ''' Later split modifiers are ignored even if that first one is invalid. It is valid when a
    ''' paired modifier exists and the primary percent is 0 or strictly between 0 and 100. For
    ''' example, 60 gives 40 and True, while 100 gives False.
    ''' </summary>
    Private Function GetSplitBillingConfig(ByRef nPairedModifierId As Integer, ByRef nPrimaryPercent As Decimal, ByRef nSecondaryPercent As Decimal, ByRef bSecondaryProviderRequired As Boolean) As Boolean
        Dim rwSplitModifier As DataRow = Nothing
        For Each nIdModifier As Integer In {CmModif1.Value, CmModif2.Value, CmModif3.Value, CmModif4.Value}
            rwSplitModifier = GetSplitModifierRow(nIdModifier)
            If Not rwSplitModifier Is Nothing Then
                nPairedModifierId = GetModifierInt(rwSplitModifier, "IDPAIRSPLITMODIF")
                nPrimaryPercent = GetModifierDec(rwSplitModifier, "PRIMSPLITPCT")
                If nPrimaryPercent > 0 Then
                    nSecondaryPercent = 100 - nPrimaryPercent
                Else
                    nSecondaryPercent = 0
                End If
                bSecondaryProviderRequired = GetModifierBool(rwSplitModifier, "ISSECPROVREQ")
                Return nPairedModifierId > 0 AndAlso (nPrimaryPercent = 0 OrElse (nPrimaryPercent > 0 AndAlso nPrimaryPercent < 100))
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Returns a row only when the ID is positive, the modifier exists and its ISSPLITBILL value is
    ''' true.
    ''' </summary>
    Private Function GetSplitModifierRow(ByVal nModifierId As Integer) As DataRow
        If nModifierId <= 0 Then Return Nothing
        Dim rwModifier As DataRow = Main.DM.Modifier.GetRowById2(nModifierId)
        If rwModifier Is Nothing Then Return Nothing
        If Not GetModifierBool(rwModifier, "ISSPLITBILL") Then Return Nothing
        Return rwModifier
    End Function
    ''' <summary>
    ''' A missing column, a null value or a missing row all give the default value, so a modifier
    ''' table without the split columns simply turns splitting off.
    ''' </summary>
    Private Function GetModifierBool(ByVal rwModifier As DataRow, ByVal fieldName As String) As Boolean
        If rwModifier Is Nothing OrElse Not rwModifier.Table.Columns.Contains(fieldName) OrElse IsDBNull(rwModifier(fieldName)) Then
            Return False
        Else
            Return CBool(rwModifier(fieldName))
        End If
    End Function
    Private Function GetModifierInt(ByVal rwModifier As DataRow, ByVal fieldName As String) As Integer
        If rwModifier Is Nothing OrElse Not rwModifier.Table.Columns.Contains(fieldName) OrElse IsDBNull(rwModifier(fieldName)) Then
            Return 0
        Else
            Return CInt(rwModifier(fieldName))
        End If
    End Function
    Private Function GetModifierDec(ByVal rwModifier As DataRow, ByVal fieldName As String) As Decimal
        If rwModifier Is Nothing OrElse Not rwModifier.Table.Columns.Contains(fieldName) OrElse IsDBNull(rwModifier(fieldName)) Then
            Return 0
        Else
            Return CDec(rwModifier(fieldName))
        End If
    End Function
    ''' <summary>
    ''' Copies the listed fields into a new object. IdTransact and Dollars are not copied, so
    ''' CreateSplitLineDp sets both itself.
    ''' </summary>
    Private Function CopyServiceLineDp(ByVal source As dpServiceLine) As dpServiceLine
        Return New dpServiceLine With {
            .IdPatient = source.IdPatient,
            .PatientFullName = source.PatientFullName,
            .EMG = source.EMG,
            .FamilyPlan = source.FamilyPlan,
            .IdServPlace = source.IdServPlace,
            .ServFrom = source.ServFrom,
            .ServTo = source.ServTo,
            .IdDiagnos1 = source.IdDiagnos1,
            .IdDiagnos2 = source.IdDiagnos2,
            .IdDiagnos3 = source.IdDiagnos3,
            .IdDiagnos4 = source.IdDiagnos4,
            .IdDiagnos5 = source.IdDiagnos5,
            .IdDiagnos6 = source.IdDiagnos6,
            .IdDiagnosG = source.IdDiagnosG,
            .IdDiagnosH = source.IdDiagnosH,
            .IdDiagnosI = source.IdDiagnosI,
            .IdDiagnosJ = source.IdDiagnosJ,
            .IdDiagnosK = source.IdDiagnosK,
            .IdDiagnosL = source.IdDiagnosL,
            .IsPointer1 = source.IsPointer1,
            .IsPointer2 = source.IsPointer2,
            .IsPointer3 = source.IsPointer3,
            .IsPointer4 = source.IsPointer4,
            .IsPointer5 = source.IsPointer5,
            .IsPointer6 = source.IsPointer6,
            .IsPointerG = source.IsPointerG,
            .IsPointerH = source.IsPointerH,
            .IsPointerI = source.IsPointerI,
            .IsPointerJ = source.IsPointerJ,
            .IsPointerK = source.IsPointerK,
            .IsPointerL = source.IsPointerL,
            .IdModA = source.IdModA,
            .IdModB = source.IdModB,
            .IdModC = source.IdModC,
            .IdModD = source.IdModD,
            .IdProcedure = source.IdProcedure,
            .IdUBRev = source.IdUBRev,
            .CodeUBRev = source.CodeUBRev,
            .IdUBCode = source.IdUBCode,
            .CodeUBCode = source.CodeUBCode,
            .IsUB04 = source.IsUB04,
            .Units = source.Units,
            .NDCUnits = source.NDCUnits,
            .Note = source.Note,
            .PatientCount = source.PatientCount,
            .IdProvider = source.IdProvider,
            .IdRenderingProvider = source.IdRenderingProvider,
            .IdInsur = source.IdInsur,
            .IdPayGroup = source.IdPayGroup,
            .RxNo = source.RxNo,
            .IsSupervising = source.IsSupervising,
            .Hospice = source.Hospice
        }
    End Function
    ''' <summary>
    ''' Replaces only the first slot, A to D, that holds the active split modifier. If no slot
    ''' matches, the copy keeps its modifiers unchanged.
    ''' </summary>
    Private Sub ReplaceSplitModifier(ByVal splitDp As dpServiceLine, ByVal nPairedModifierId As Integer)
        Dim nActiveModifierId As Integer = GetActiveSplitModifierId()
        If splitDp.IdModA = nActiveModifierId Then
            splitDp.IdModA = nPairedModifierId
        ElseIf splitDp.IdModB = nActiveModifierId Then
            splitDp.IdModB = nPairedModifierId
        ElseIf splitDp.IdModC = nActiveModifierId Then
            splitDp.IdModC = nPairedModifierId
        ElseIf splitDp.IdModD = nActiveModifierId Then
            splitDp.IdModD = nPairedModifierId
        End If
    End Sub
    ''' <summary>
    ''' Scans in the same order as GetSplitBillingConfig, so both find the same modifier.
    ''' </summary>
    Private Function GetActiveSplitModifierId() As Integer
        For Each nIdModifier As Integer In {CmModif1.Value, CmModif2.Value, CmModif3.Value, CmModif4.Value}
            If Not GetSplitModifierRow(nIdModifier) Is Nothing Then
                Return nIdModifier
            End If
        Next
        Return 0
    End Function
    Public Sub RecalculateUnitsAndDollars()
        CalculateUnitsOrDays()
    End Sub
    Public Function IsAnesthesiaProcedure() As Boolean
        'בדיקה האם הנוהל הנבחר הוא הרדמה כללית
        If CmProcCode.Value <= 0 Then Return False
        Dim rwProcCode As DataRow = Main.DM.ProcCode.GetRowById2(CmProcCode.Value)
        If rwProcCode Is Nothing Then Return False
        Return CBool(rwProcCode("ISANESTHESIA"))
    End Function
    Private Sub CalculateChargeFields()
        RaiseEvent DollarsValueChanged()
    End Sub
    ''' <summary>
    ''' Blank units count as 0. The procedure's UNIT fills in units when none were entered. Dollars
    ''' are the procedure rate times units, plus tax when ISTAX is set: rate 20, TAX 10 and 3 units
    ''' give 66.00. When ISDOLLARS is false, nDollars stays 0 unless an anesthesia rate applies, and
    ''' that value is written to the dollars field.
    ''' </summary>
    Private Sub CalculateUnitsOrDays()
        'בדיקות
        Dim bIsAnesthesia As Boolean
        Dim rwProcCode As DataRow
        Dim rwModifier As DataRow
        Dim nUnits As Decimal
        Dim nDollars As Decimal

        If TxUnitsOrDays.Text.Trim = "" Then
            nUnits = 0
        Else
            nUnits = CDec(TxUnitsOrDays.Text)
        End If

        If CmProcCode.Value > 0 Then
            rwProcCode = Main.DM.ProcCode.GetRowById2(CmProcCode.Value)
            ' If the procedure row is missing, the method exits before any field or event changes.
            If rwProcCode Is Nothing Then Exit Sub

            If LastCalculatedProcedureId <> CmProcCode.Value Then
                LastAppliedModifierUnitAdjustment = 0
                LastCalculatedProcedureId = CmProcCode.Value
            End If
            If CDec(rwProcCode("UNIT")) > 0 AndAlso nUnits = 0 Then nUnits = CDec(rwProcCode("UNIT"))
            bIsAnesthesia = CBool(rwProcCode("ISANESTHESIA"))
            If CBool(rwProcCode("ISDOLLARS")) Then
                If CBool(rwProcCode("ISTAX")) Then
                    nDollars = CDec(rwProcCode("DOLLARS")) * (1 + (CDec(rwProcCode("TAX")) / 100)) * nUnits
                Else
                    nDollars = CDec(rwProcCode("DOLLARS")) * nUnits
                End If
            End If
            ' In new mode with the first two modifiers empty, the procedure's default modifiers
            ' are applied. If both are 0, the insurance modifier is used when an insurance row was
            ' resolved. Setting the combos raises CmModif_ValueChanged.
            If FormMode = Main.C_NEW AndAlso Not (CmModif1.Value > 0 Or CmModif2.Value > 0) Then
                dp.IdModA = rwProcCode("IDMODIF")
                dp.IdModB = rwProcCode("IDMODIF2")
                If dp.IdModA = 0 AndAlso dp.IdModB = 0 AndAlso dp.IdInsur > 0 AndAlso Not rwInsur Is Nothing Then
                    dp.IdModA = rwInsur("IDMODIF")
                End If
                CmModif1.Value = dp.IdModA
                CmModif2.Value = dp.IdModB
            End If
            ' The NDC field is enabled only for procedures marked ISUSENDC, where an empty field
            ' gets the procedure's NDCUNITS. Otherwise the field is cleared and disabled.
            If CBool(rwProcCode("ISUSENDC")) Then
                TxNDCUnits.Enabled = True
                If TxNDCUnits.Text.Trim = "" Then
                    TxNDCUnits.Text = rwProcCode("NDCUNITS").ToString.Trim
                End If
            Else
                TxNDCUnits.Enabled = False
                TxNDCUnits.Text = ""
            End If


            If bIsAnesthesia Then
                Dim nModifierUnitAdjustment As Decimal = GetSelectedModifierUnitAdjustment()
                ' For anesthesia, the procedure's UNIT value replaces the entered units when it is
                ' above 0. The UNITADJ of all four modifiers is then added. For example, UNIT 5
                ' with adjustments 1 and 2 gives 8 units, and a rate of 60 gives 480.00. Otherwise
                ' the adjustment applied last time is taken out of the entered units first.
                If CDec(rwProcCode("UNIT")) > 0 Then
                    nUnits = CDec(rwProcCode("UNIT"))
                Else
                    nUnits = nUnits - LastAppliedModifierUnitAdjustment
                End If
                nUnits = nUnits + nModifierUnitAdjustment
                LastAppliedModifierUnitAdjustment = nModifierUnitAdjustment
                Dim nInsuranceRate As Decimal = 0
                ' Dollars are replaced only when a rate is found for the line's insurance.
                ' Otherwise the rate-based amount computed above is kept.
                If AnesthesiaConversionFactors.TryGetRateByInsurance(dp.IdInsur, nInsuranceRate) Then
                    nDollars = nInsuranceRate * nUnits
                End If
            End If
        Else
            ' With no procedure, the tracking state is reset so the next procedure starts with no
            ' previous adjustment.
            LastAppliedModifierUnitAdjustment = 0
            LastCalculatedProcedureId = 0
        End If

        ' For procedures that are not anesthesia, only a modifier that has focus adds its UNITADJ,
        ' which limits the addition to the modifier the user is changing. For example, 2 units
        ' with UNITADJ 1 give 3. CInt rounds fractional adjustments.
        If Not bIsAnesthesia AndAlso CmModif1.Value > 0 And CmModif1.Focused = True Then
            rwModifier = Main.DM.Modifier.GetRowById2(CmModif1.Value)
            nUnits = nUnits + CInt(rwModifier("UNITADJ"))

        End If
        If Not bIsAnesthesia AndAlso CmModif2.Value > 0 And CmModif2.Focused = True Then
            rwModifier = Main.DM.Modifier.GetRowById2(CmModif2.Value)
            nUnits = nUnits + CInt(rwModifier("UNITADJ"))
        End If
        If Not bIsAnesthesia AndAlso CmModif3.Value > 0 And CmModif3.Focused = True Then
            rwModifier = Main.DM.Modifier.GetRowById2(CmModif3.Value)
            nUnits = nUnits + CInt(rwModifier("UNITADJ"))
        End If
        If Not bIsAnesthesia AndAlso CmModif4.Value > 0 And CmModif4.Focused = True Then
            rwModifier = Main.DM.Modifier.GetRowById2(CmModif4.Value)
            nUnits = nUnits + CInt(rwModifier("UNITADJ"))
        End If

        ' Writing the dollars field raises its own change event. DollarsValueChanged is then
        ' raised here as well, so the host is notified even when the amount did not change.
        TxUnitsOrDays.Value = nUnits
        TxUnitsDollar.Value = nDollars

        RaiseEvent DollarsValueChanged()

    End Sub
    ''' <summary>
    ''' Adds up the UNITADJ of the four selected modifiers. An empty slot or a missing modifier row
    ''' counts as 0.
    ''' </summary>
    Private Function GetSelectedModifierUnitAdjustment() As Decimal
        Return GetModifierUnitAdjustment(CmModif1.Value) +
            GetModifierUnitAdjustment(CmModif2.Value) +
            GetModifierUnitAdjustment(CmModif3.Value) +
            GetModifierUnitAdjustment(CmModif4.Value)
    End Function
    Private Function GetModifierUnitAdjustment(ByVal nIdModifier As Integer) As Decimal
        If nIdModifier <= 0 Then Return 0
        Dim rwModifier As DataRow = Main.DM.Modifier.GetRowById2(nIdModifier)
        If rwModifier Is Nothing Then Return 0
        Return CDec(rwModifier("UNITADJ"))
    End Function
    ''' <summary>
    ''' Tells the host the bill flag may have changed, because this line no longer counts, and
    ''' releases the shared dp reference.
    ''' </summary>
    Private Sub CtlServiceLine_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RaiseEvent IsNotInsurBillChanged()
        dp = Nothing
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Collects the names of missing fields into one comma-separated message, such as "From Date of
    ''' Service, Procedure". The dates and place of service are required only while the From date is
    ''' enabled, and the procedure is always required. Any gap expands the line and blocks the save.
    ''' The four-pointer limit is not applied to paper claims or to claims with no insurance.
    ''' </summary>
    Public Function ValidateData() As Boolean

        Dim sEmpyFields As String = ""

        If TxDateFrom.Value = #12/30/1899# AndAlso TxDateFrom.Enabled Then AddErrorField(sEmpyFields, "From Date of Service")
        If TxDateTo.Value = #12/30/1899# AndAlso TxDateTo.Enabled Then AddErrorField(sEmpyFields, "To Date of Service")
        If CmServPlace.Value = 0 AndAlso TxDateFrom.Enabled Then
            AddErrorField(sEmpyFields, "Place of Service")
            CmServPlace.Focus()
        End If
        If CmProcCode.Value = 0 Then AddErrorField(sEmpyFields, "Procedure")

        If sEmpyFields.Length > 0 Then
            ToggleLine(True)
            MessageBox.Show("You left the following fields empty: " & sEmpyFields & "." & vbCr & _
                            " Please fill them in before saving patient data.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        If GetSelectedPointerCodes().Count > 4 AndAlso Not (_IsPaperClaim Or _IsClaimNoInsur) Then
            MessageBox.Show(
                "Service Line cannot be saved with more than 4 pointers, please remove extra pointers to proceed. ",
                Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' The first name is stored as given. Names added after it are trimmed and placed after a comma
    ''' and a space.
    ''' </summary>
    Private Sub AddErrorField(ByRef sMessage As String, ByRef sAdd As String)
        If sMessage.Length = 0 Then
            sMessage = sAdd
        Else
            sMessage = sMessage & ", " & sAdd.Trim
        End If
    End Sub
    ''' <summary>
    ''' Reapplies the height for the current state and includes the second-row fields in the tab
    ''' order only while the line is expanded, so a collapsed line never tabs into hidden fields.
    ''' </summary>
    Private Sub CtlServiceLine_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        If IsExpand Then
            Me.Height = 112
            TxNDCUnits.TabStop = True
            TxFamilyPlan.TabStop = True
            TxEMG.TabStop = True
            TxNote.TabStop = True
            CmServPlace.TabStop = True
        Else
            Me.Height = 40
            TxNDCUnits.TabStop = False
            TxFamilyPlan.TabStop = False
            TxEMG.TabStop = False
            TxNote.TabStop = False
            CmServPlace.TabStop = False
        End If

    End Sub

    ''' <summary>
    ''' Unlike most handlers, this one does not check IsLoaded, so loading a dollar value also
    ''' notifies the host.
    ''' </summary>
    Private Sub TxUnitsDollar_ValueChanged() Handles TxUnitsDollar.ValueChanged
        RaiseEvent BillImpactingChanged()
        RaiseEvent DollarsValueChanged()
    End Sub
    ''' <summary>
    ''' Date edits count as bill-impacting only after the line has loaded.
    ''' </summary>
    Private Sub TxServiceDate_ValueChanged() Handles TxDateFrom.ValueChanged, TxDateTo.ValueChanged
        If IsLoaded Then
            RaiseEvent BillImpactingChanged()
        End If
    End Sub

    Private Sub TxDateFrom_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxDateFrom.KeyUp
        ' F3 in the From date field lets the host respond, for example by supplying a date.
        If e.KeyCode = Keys.F3 Then
            RaiseEvent FromDatePressed()
        End If
    End Sub

    Private Sub TxDateFrom_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxDateFrom.Leave
        ' Records the last entered From date on the parent form and in Main.LsDtClaimServ1. The
        ' cast requires the parent form to be a FrClaimEdit, and an empty date is never recorded.
        If TxDateFrom.Enabled AndAlso TxDateFrom.Value <> #12/30/1899# Then
            CType(Me.ParentForm, FrClaimEdit).nLastFromDate = TxDateFrom.Value
            Main.LsDtClaimServ1 = TxDateFrom.Value
        End If
    End Sub

    Private Sub TxDateFrom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxDateFrom.LostFocus
        ' Same recording as in Leave, so the value is captured on either focus event.
        If TxDateFrom.Enabled AndAlso TxDateFrom.Value <> #12/30/1899# Then
            CType(Me.ParentForm, FrClaimEdit).nLastFromDate = TxDateFrom.Value
            Main.LsDtClaimServ1 = TxDateFrom.Value
        End If
    End Sub

    ''' <summary>
    ''' Not guarded by IsLoaded, so the place of service assigned in FormNew also updates
    ''' IdServPlace and notifies the host.
    ''' </summary>
    Private Sub CmServPlace_ValueChanged() Handles CmServPlace.ValueChanged
        IdServPlace = CmServPlace.Value
        RaiseEvent BillImpactingChanged()
        RaiseEvent PlaceOfServiceChanged()
    End Sub
    Public IsSuperVising As Boolean = False

End Class
