' Runs a five-step first-run setup wizard in one fixed-size dialog: company details, a service
' facility, a billing provider, optional procedure codes to import, and a finish page. The
' constructor builds every control in code (a sidebar, one scrollable panel per step and a nav
' bar), then PreFillData loads any existing SYSINFO, FACILITY and PHYS rows into the fields.
' CurrentStep is the only navigation state: UpdateDisplay shows the matching panel and restyles
' the sidebar, and Next saves the step being left through SaveCurrentStep before moving, so a
' failed save keeps the user in place. The facility id saved on step 1 is kept in SavedFacilityId
' and written into the provider on step 2. Finishing or skipping marks first run complete and
' closes the form.
#Region " Imports "

Imports System.IO

#End Region

Partial Public Class FrOnboarding
    Inherits System.Windows.Forms.Form

#Region " Layout constants "

    ' Sidebar and form sizes
    Private Const SIDEBAR_W As Integer = 230
    ''' <summary>
    ''' FORM_W is SIDEBAR_W plus CONTENT_W (230 + 690 = 920), and CONTENT_X equals SIDEBAR_W, so the
    ''' content area starts exactly where the sidebar ends; these four values have to change
    ''' together.
    ''' </summary>
    Private Const FORM_W As Integer = 920
    Private Const FORM_H As Integer = 680
    Private Const CONTENT_X As Integer = 230
    Private Const CONTENT_W As Integer = 690
    ' These are overridden at runtime after the screen resolution is known.
    Private CONTENT_H As Integer = 610
    ''' <summary>
    ''' Both CONTENT_H and NAV_Y end up as _actualFormH - 70, where 70 is the nav bar height used in
    ''' BuildNavBar, so the bar sits directly under the content panels.
    ''' </summary>
    Private NAV_Y As Integer = 610
    ''' <summary>
    ''' Client height actually used by the form; BuildForm sets it to at most FORM_H, and the
    ''' sidebar is drawn to this height.
    ''' </summary>
    Private _actualFormH As Integer = FORM_H

    ' Field spacing constants
    Private Const TOTAL_STEPS As Integer = 5
    ''' <summary>
    ''' Every row helper places its label at y and its box at y + 20 with this height, so a row
    ''' occupies 44 px and ROW_H leaves an 8 px gap before the next label.
    ''' </summary>
    Private Const FIELD_H As Integer = 24
    Private Const ROW_H As Integer = 52     ' spacing between field rows
    Private Const PAD As Integer = 32        ' left/right content padding

#End Region

#Region " State "

    ''' <summary>
    ''' Zero-based index of the visible step, 0 to TOTAL_STEPS - 1; it selects the panel in
    ''' StepPanels, the highlighted sidebar row and which save runs in SaveCurrentStep.
    ''' </summary>
    Private CurrentStep As Integer = 0

#End Region

#Region " Controls "

    ' Step panels
    Private StepPanels(4) As Panel

    ' Sidebar
    Private SidebarRows(4) As Panel
    ''' <summary>
    ''' Each of these arrays has upper bound 4, giving five elements that must line up with
    ''' TOTAL_STEPS and with the step names built in BuildSidebar.
    ''' </summary>
    Private SidebarLabels(4) As Label

    ' Nav bar
    Private BtBack As Button
    Private BtNext As Button
    Private BtSkip As Button

    ' Step 0 - biller / company info
    Private TxPracticeName As TextBox
    Private TxPracticeAddr As TextBox
    Private TxPracticeAddr2 As TextBox
    Private TxPracticeCity As TextBox
    Private TxPracticeState As TextBox
    Private TxPracticeZip As TextBox
    Private TxPracticePhone As TextBox
    Private TxPracticeFax As TextBox
    Private TxPracticeEmail As TextBox
    Private BtPracticeZipLookup As Button

    ' Step 1 - facility info
    Private TxFacilityName As TextBox
    Private TxFacilityAddr As TextBox
    Private TxFacilityAddr2 As TextBox
    Private TxFacilityCity As TextBox
    Private TxFacilityState As TextBox
    Private TxFacilityZip As TextBox
    Private TxFacilityPhone As TextBox
    Private CmFacilityServPl As spCmbServPl     'CmFacilityServPl = Place of Service
    Private BtFacilityZipLookup As Button
    Private ChUseCompanyAddress As CheckBox
    ''' <summary>
    ''' Id of the facility row shown on step 1; it is 0 until PreFillData finds a row or
    ''' SaveFacility saves one, and SaveBillingProvider writes it into the provider's IDFACILITY.
    ''' </summary>
    Private SavedFacilityId As Integer = 0

    ' Step 2 - billing provider
    Private TxProvFirst As TextBox
    Private TxProvLast As TextBox
    Private TxProvNPI As TextBox
    Private TxProvTaxId As TextBox
    Private TxProvTaxonomy As TextBox
    Private TxProvAddr As TextBox
    Private TxProvAddr2 As TextBox
    Private TxProvCity As TextBox
    Private TxProvState As TextBox
    Private TxProvZip As TextBox
    Private TxProvPhone As TextBox
    Private ChUseFacilityAddress As CheckBox

    ' Step 3 - procedure codes
    Private CmProcCategory As ComboBox
    Private ClProcCodes As CheckedListBox
    Private BtProcSelectAll As Button
    Private BtProcClearAll As Button

#End Region

#Region " Constructor "

    ''' <summary>
    ''' BuildForm must run first because PreFillData writes straight into the text boxes it creates;
    ''' the zip handlers attached during the build fire while the data is being filled.
    ''' </summary>
    Public Sub New()
        BuildForm()
        PreFillData()
    End Sub

    ''' <summary>Constructor that starts the wizard at the specified step (used by Help menu button).</summary>
    Public Sub New(ByVal startStep As Integer)
        Me.New()
        ' Clamp to valid range then jump
        If startStep < 0 Then startStep = 0
        ' Out-of-range requests are pulled to the nearest step, e.g. 7 becomes 4 (the finish page)
        ' and -2 becomes 0. Steps skipped over this way are never saved, because only Next saves,
        ' and only the step being left.
        If startStep >= TOTAL_STEPS Then startStep = TOTAL_STEPS - 1
        CurrentStep = startStep
        ' BuildForm already showed step 0, so the display is refreshed for the new step.
        UpdateDisplay()
    End Sub

#End Region

#Region " Designer-safe Build "

    Private Sub BuildForm()
        ' Resize form height to fit the screen so scroll bars only appear
        ' inside content panels, never for the whole window.
        Dim wa As Rectangle = Screen.PrimaryScreen.WorkingArea
        ' The 44 px leaves room for the window frame. A 1040 px working area keeps the full 680
        ' (Min of 680 and 996), while a 700 px one gives 656, making CONTENT_H and NAV_Y 586
        ' instead of 610.
        _actualFormH = Math.Min(FORM_H, wa.Height - 44)

        ' Recalculate content dimensions based on actual form height
        CONTENT_H = _actualFormH - 70
        NAV_Y = _actualFormH - 70

        SuspendLayout()
        AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Text = "RalmeVio PM - First Time Setup"
        ClientSize = New Size(FORM_W, _actualFormH)
        StartPosition = FormStartPosition.CenterScreen
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        BackColor = Color.White

        ' BuildContentArea reads CONTENT_H computed above, and UpdateDisplay touches BtBack,
        ' BtNext and BtSkip, so the nav bar has to exist before that call.
        BuildSidebar()
        BuildContentArea()
        BuildNavBar()
        UpdateDisplay()
        ResumeLayout(False)
    End Sub

    Private Sub BuildSidebar()
        Dim pnl = New Panel()
        pnl.SetBounds(0, 0, SIDEBAR_W, _actualFormH)
        pnl.BackColor = Color.FromArgb(245, 250, 248)
        Me.Controls.Add(pnl)

        ' Logo
        Dim logoPath = ResolveLogoPath()
        ' ResolveLogoPath returns an empty string when no logo file is found, and a plain bold
        ' text label takes the picture's place.
        If logoPath <> "" Then
            Dim logoBox = New PictureBox()
            logoBox.SetBounds(14, 14, 202, 40)
            logoBox.SizeMode = PictureBoxSizeMode.Zoom
            logoBox.BackColor = Color.Transparent
            ' Image.FromFile keeps the file locked while the image lives; copying it into a new
            ' Bitmap lets the source be disposed at End Using while the copy stays on screen.
            Using src As Image = Image.FromFile(logoPath)
                logoBox.Image = New Bitmap(src)
            End Using
            pnl.Controls.Add(logoBox)
        Else
            Dim lbl = New Label()
            lbl.Text = "RalmeVio PM"
            lbl.Font = New Font("Segoe UI", 12.0!, FontStyle.Bold)
            lbl.ForeColor = Color.FromArgb(19, 78, 74)
            lbl.SetBounds(18, 20, 208, 26)
            pnl.Controls.Add(lbl)
        End If

        ' Subtitle
        Dim lblSub = New Label()
        lblSub.Text = "First Time Setup"
        lblSub.Font = New Font("Segoe UI", 8.0!)
        lblSub.ForeColor = Color.FromArgb(71, 85, 105)
        lblSub.SetBounds(18, 58, 208, 18)
        pnl.Controls.Add(lblSub)

        ' Divider
        Dim lineD = New Panel()
        lineD.SetBounds(18, 80, 194, 1)
        lineD.BackColor = Color.FromArgb(187, 221, 214)
        pnl.Controls.Add(lineD)

        ' Step rows
        Dim stepNames() As String = {"Company / Biller", "Facility", "Billing Provider", "Procedure Codes", "Finish"}
        ' Each step gets a 46 px row starting at y 88, so the five rows cover 88 to 318.
        ' UpdateDisplay later restyles these rows through SidebarRows and SidebarLabels.
        For i = 0 To TOTAL_STEPS - 1
            Dim rowPnl = New Panel()
            rowPnl.SetBounds(0, 88 + i * 46, SIDEBAR_W, 46)
            rowPnl.BackColor = Color.Transparent
            SidebarRows(i) = rowPnl
            pnl.Controls.Add(rowPnl)

            Dim numLbl = New Label()
            numLbl.Text = (i + 1).ToString()
            numLbl.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
            numLbl.ForeColor = Color.FromArgb(71, 85, 105)
            numLbl.SetBounds(16, 0, 20, 46)
            numLbl.TextAlign = ContentAlignment.MiddleLeft
            rowPnl.Controls.Add(numLbl)

            Dim nameLbl = New Label()
            nameLbl.Text = stepNames(i)
            nameLbl.Font = New Font("Segoe UI", 9.0!)
            nameLbl.ForeColor = Color.FromArgb(100, 116, 139)
            nameLbl.SetBounds(40, 0, 186, 46)
            nameLbl.TextAlign = ContentAlignment.MiddleLeft
            SidebarLabels(i) = nameLbl
            rowPnl.Controls.Add(nameLbl)
        Next
    End Sub

    Private Sub BuildContentArea()
        ' Clip container for step panels
        Dim cp = New Panel()
        ' Outer container at the right of the sidebar; all five step panels are stacked at its
        ' origin with the same size, and only the visibility flag set in UpdateDisplay decides
        ' which one shows.
        cp.SetBounds(CONTENT_X, 0, CONTENT_W, CONTENT_H)
        cp.BackColor = Color.White
        Me.Controls.Add(cp)

        For i = 0 To TOTAL_STEPS - 1
            Dim sp = New Panel()
            sp.SetBounds(0, 0, CONTENT_W, CONTENT_H)
            sp.AutoScroll = True        ' scroll bar appears at content bottom if window too short
            sp.Visible = False
            sp.BackColor = Color.White
            cp.Controls.Add(sp)
            StepPanels(i) = sp
        Next

        BuildStep0(StepPanels(0))
        BuildStep1(StepPanels(1))
        BuildStep2(StepPanels(2))
        BuildStep3(StepPanels(3))
        ' The finish page is built into panel index 4, the last step.
        BuildStep5(StepPanels(4))
    End Sub

    Private Sub BuildNavBar()
        Dim bar = New Panel()
        bar.SetBounds(CONTENT_X, NAV_Y, CONTENT_W, 70)
        bar.BackColor = Color.FromArgb(248, 250, 252)
        Me.Controls.Add(bar)

        Dim line = New Panel()
        line.SetBounds(0, 0, CONTENT_W, 1)
        line.BackColor = Color.FromArgb(226, 232, 240)
        bar.Controls.Add(line)

        ' Buttons use PAD (32) as their height. Skip sits at the left; Back (440 to 530) and Next
        ' (540 to 676) sit at the right inside the 690 px bar.
        BtSkip = MakeButton("Skip Setup", 14, 18, 100, PAD, False)
        AddHandler BtSkip.Click, AddressOf OnSkip
        bar.Controls.Add(BtSkip)

        BtBack = MakeButton("← Back", 440, 18, 90, PAD, False)
        AddHandler BtBack.Click, AddressOf OnBack
        bar.Controls.Add(BtBack)

        BtNext = MakePrimaryButton("Next →", 540, 18, 136, PAD)
        AddHandler BtNext.Click, AddressOf OnNext
        bar.Controls.Add(BtNext)
    End Sub

    ''' <summary>
    ''' Builds an outlined secondary button but does not add it to any parent; callers add it and
    ''' wire its Click handler.
    ''' </summary>
    Private Function MakeButton(ByVal buttonText As String, ByVal x As Integer, ByVal y As Integer, _
                                 ByVal w As Integer, ByVal h As Integer, ByVal isPrimary As Boolean) As Button
        Dim btn = New Button()
        btn.Text = buttonText
        btn.SetBounds(x, y, w, h)
        btn.FlatStyle = FlatStyle.Flat
        btn.FlatAppearance.BorderColor = Color.FromArgb(203, 213, 225)
        btn.ForeColor = Color.FromArgb(71, 85, 105)
        btn.Font = New Font("Segoe UI", 9.0!)
        btn.BackColor = Color.White
        Return btn
    End Function

    Private Function MakePrimaryButton(ByVal buttonText As String, ByVal x As Integer, ByVal y As Integer, _
                                        ByVal w As Integer, ByVal h As Integer) As Button
        Dim btn = New Button()
        btn.Text = buttonText
        btn.SetBounds(x, y, w, h)
        btn.FlatStyle = FlatStyle.Flat
        btn.FlatAppearance.BorderColor = Color.FromArgb(0, 128, 128)
        btn.BackColor = Color.FromArgb(0, 128, 128)
        btn.ForeColor = Color.White
        btn.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)
        Return btn
    End Function

#End Region

#Region " Layout helpers "

    ''' <summary>
    ''' Draws title, subtitle and divider at fixed positions and always returns 100, the y where the
    ''' first field row of a step goes, whatever the text length.
    ''' </summary>
    Private Function StepHeader(ByVal p As Panel, ByVal title As String, ByVal subtitle As String) As Integer
        Dim lblTitle = New Label()
        lblTitle.Text = title
        lblTitle.Font = New Font("Segoe UI", 14.0!, FontStyle.Bold)
        lblTitle.ForeColor = Color.FromArgb(15, 23, 42)
        lblTitle.SetBounds(PAD, FIELD_H, 626, 30)
        p.Controls.Add(lblTitle)

        Dim lblSub = New Label()
        lblSub.Text = subtitle
        lblSub.Font = New Font("Segoe UI", 9.0!)
        lblSub.ForeColor = Color.FromArgb(100, 116, 139)
        lblSub.SetBounds(PAD, 57, 626, 18)
        lblSub.AutoSize = False
        p.Controls.Add(lblSub)

        Dim line = New Panel()
        line.SetBounds(PAD, 82, 626, 1)
        line.BackColor = Color.FromArgb(226, 232, 240)
        p.Controls.Add(line)

        Return 100  ' return Y after header
    End Function

    ''' <summary>
    ''' tx is ByRef so the caller's form field (for example TxPracticeName) receives the new
    ''' TextBox; the return is the y for the next row, y + ROW_H.
    ''' </summary>
    Private Function AddRow(ByVal p As Panel, ByVal y As Integer, _
                             ByVal labelText As String, ByRef tx As TextBox, _
                             Optional ByVal isPassword As Boolean = False) As Integer
        Dim lbl = New Label()
        lbl.Text = labelText
        lbl.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        lbl.ForeColor = Color.FromArgb(51, 65, 85)
        lbl.SetBounds(PAD, y, 626, 18)
        p.Controls.Add(lbl)

        tx = New TextBox()
        tx.Font = New Font("Segoe UI", 9.0!)
        tx.SetBounds(PAD, y + 20, 626, FIELD_H)
        tx.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        If isPassword Then tx.PasswordChar = CChar("•")
        p.Controls.Add(tx)

        Return y + ROW_H
    End Function

    ''' <summary>
    ''' Called while step 1 is built, so GetDefaultServPlId can insert the SERVPL row with CODE '11'
    ''' as soon as the wizard opens, even if the user never saves the facility.
    ''' </summary>
    Private Function AddFacilityPlaceOfServiceRow(ByVal p As Panel, ByVal y As Integer) As Integer
        Dim lbl = New Label()
        lbl.Text = "Place of Service"
        lbl.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        lbl.ForeColor = Color.FromArgb(51, 65, 85)
        lbl.SetBounds(PAD, y, 626, 18)
        p.Controls.Add(lbl)

        CmFacilityServPl = New spCmbServPl()
        CmFacilityServPl.AllowAddItem = False
        CmFacilityServPl.AllowAllProviders = False
        CmFacilityServPl.AllowEditItem = False
        CmFacilityServPl.Font = New Font("Segoe UI", 9.0!)
        CmFacilityServPl.IntegralHeight = False
        CmFacilityServPl.IsGreenEmptyAlways = False
        CmFacilityServPl.IsMandatory = False
        CmFacilityServPl.SetBounds(PAD, y + 20, 300, FIELD_H)

        ' Find (or create) the place of service record with code '11'
        Dim defaultServPlId As Integer = GetDefaultServPlId()

        ' Reload the dropdown and set the value
        CmFacilityServPl.ReloadData()
        ' Value is set only after ReloadData; PreFillData may replace it later with the facility's
        ' stored IDSERVPL.
        CmFacilityServPl.Value = defaultServPlId

        p.Controls.Add(CmFacilityServPl)
        Return y + ROW_H
    End Function

    ''' <summary>
    ''' Splits 626 px into two fields with a 12 px gap. With w1 = 0 both get (626 - 12) \ 2 = 307;
    ''' with w1 = 130 the second field gets 626 - 130 - 12 = 484 and starts at x 174.
    ''' </summary>
    Private Function AddRowHalf(ByVal p As Panel, ByVal y As Integer, _
                                  ByVal label1 As String, ByRef tx1 As TextBox, _
                                  ByVal label2 As String, ByRef tx2 As TextBox, _
                                 Optional ByVal w1 As Integer = 0) As Integer
        Dim fieldWidth As Integer = 626
        If w1 = 0 Then w1 = (fieldWidth - 12) \ 2
        Dim w2 As Integer = fieldWidth - w1 - 12

        Dim lbl1 = New Label()
        lbl1.Text = label1
        lbl1.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        lbl1.ForeColor = Color.FromArgb(51, 65, 85)
        lbl1.SetBounds(PAD, y, w1, 18)
        p.Controls.Add(lbl1)

        tx1 = New TextBox() : tx1.Font = New Font("Segoe UI", 9.0!)
        tx1.SetBounds(PAD, y + 20, w1, FIELD_H)
        tx1.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        p.Controls.Add(tx1)

        Dim lbl2 = New Label()
        lbl2.Text = label2
        lbl2.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        lbl2.ForeColor = Color.FromArgb(51, 65, 85)
        lbl2.SetBounds(PAD + w1 + 12, y, w2, 18)
        p.Controls.Add(lbl2)

        tx2 = New TextBox() : tx2.Font = New Font("Segoe UI", 9.0!)
        tx2.SetBounds(PAD + w1 + 12, y + 20, w2, FIELD_H)
        tx2.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        p.Controls.Add(tx2)

        Return y + ROW_H
    End Function

    ''' <summary>
    ''' The control type is chosen by allowExtension, bsTxPhoneExt or bsTxPhone, both stored in a
    ''' TextBox variable; PhoneValue later reads the masked value rather than the Text.
    ''' </summary>
    Private Function AddPhoneRow(ByVal p As Panel, ByVal y As Integer, _
                                  ByVal labelText As String, ByRef tx As TextBox, _
                                  Optional ByVal allowExtension As Boolean = True) As Integer
        Dim lbl = New Label()
        lbl.Text = labelText
        lbl.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        lbl.ForeColor = Color.FromArgb(51, 65, 85)
        lbl.SetBounds(PAD, y, 626, 18)
        p.Controls.Add(lbl)

        If allowExtension Then
            tx = New bsMask.bsTxPhoneExt()
        Else
            tx = New bsMask.bsTxPhone()
        End If
        tx.Font = New Font("Segoe UI", 9.0!)
        tx.SetBounds(PAD, y + 20, 180, FIELD_H)
        tx.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        p.Controls.Add(tx)

        Return y + ROW_H
    End Function

    ''' <summary>
    ''' The first box always allows an extension and the second never does; with the default w1 =
    ''' 180 the second label gets 434 px, while its box is fixed at 120 px.
    ''' </summary>
    Private Function AddPhoneRowHalf(ByVal p As Panel, ByVal y As Integer, _
                                      ByVal label1 As String, ByRef tx1 As TextBox, _
                                      ByVal label2 As String, ByRef tx2 As TextBox, _
                                      Optional ByVal w1 As Integer = 180) As Integer
        Dim w2 As Integer = 626 - w1 - 12

        Dim lbl1 = New Label()
        lbl1.Text = label1
        lbl1.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        lbl1.ForeColor = Color.FromArgb(51, 65, 85)
        lbl1.SetBounds(PAD, y, w1, 18)
        p.Controls.Add(lbl1)

        tx1 = New bsMask.bsTxPhoneExt()
        tx1.Font = New Font("Segoe UI", 9.0!)
        tx1.SetBounds(PAD, y + 20, w1, FIELD_H)
        tx1.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        p.Controls.Add(tx1)

        Dim lbl2 = New Label()
        lbl2.Text = label2
        lbl2.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        lbl2.ForeColor = Color.FromArgb(51, 65, 85)
        lbl2.SetBounds(PAD + w1 + 12, y, w2, 18)
        p.Controls.Add(lbl2)

        tx2 = New bsMask.bsTxPhone()
        tx2.Font = New Font("Segoe UI", 9.0!)
        tx2.SetBounds(PAD + w1 + 12, y + 20, 120, FIELD_H)
        tx2.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        p.Controls.Add(tx2)

        Return y + ROW_H
    End Function

    ''' <summary>
    ''' Shrinks the zip box by PAD, but never below 80 px, and puts a 28 px button 4 px to its
    ''' right. For a 130 px zip box at x 32 the box becomes 98 px and the button spans 134 to 162,
    ''' clear of the city field at 174.
    ''' </summary>
    Private Function AddZipLookupButton(ByVal p As Panel, ByVal txZip As TextBox) As Button
        Dim btn = New Button()
        txZip.Width = Math.Max(80, txZip.Width - PAD)
        btn.Text = "..."
        btn.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        btn.SetBounds(txZip.Right + 4, txZip.Top, 28, txZip.Height)
        btn.FlatStyle = FlatStyle.Flat
        btn.FlatAppearance.BorderColor = Color.FromArgb(203, 213, 225)
        btn.BackColor = Color.White
        btn.ForeColor = Color.FromArgb(51, 65, 85)
        p.Controls.Add(btn)
        Return btn
    End Function

#End Region

#Region " Step builders "

    ''' <summary>
    ''' Zip comes before City on the same row and State on the next, so typing a zip fills fields
    ''' the user has not reached yet. The lookup button must be added after AddRowHalf has created
    ''' TxPracticeZip.
    ''' </summary>
    Private Sub BuildStep0(ByVal p As Panel)
        ' Biller / Company
        Dim y = StepHeader(p, "Biller / Company Information", _
            "This information appears on patient statements, return addresses, and billing reports. It may also be used when signing up with clearinghouses.")
        y = AddRow(p, y, "Company Name", TxPracticeName, False)
        y = AddRow(p, y, "Address 1", TxPracticeAddr, False)
        y = AddRow(p, y, "Address 2", TxPracticeAddr2, False)
        y = AddRowHalf(p, y, "Zip Code", TxPracticeZip, "City", TxPracticeCity, 130)
        BtPracticeZipLookup = AddZipLookupButton(p, TxPracticeZip)
        AddHandler BtPracticeZipLookup.Click, AddressOf OnPracticeZipLookupClick
        y = AddRowHalf(p, y, "State (2-letter)", TxPracticeState, "Email / Contact", TxPracticeEmail, 130)
        y = AddPhoneRowHalf(p, y, "Phone", TxPracticePhone, "Fax", TxPracticeFax)
        ' Handlers are attached during BuildForm, before PreFillData. Setting the zip there fires
        ' the lookup, and the City and State loaded after it are what stay.
        AddHandler TxPracticeZip.Leave, AddressOf OnPracticeZipLeave
        AddHandler TxPracticeZip.TextChanged, AddressOf OnPracticeZipTextChanged
    End Sub

    Private Sub BuildStep1(ByVal p As Panel)
        ' Facility
        Dim y = StepHeader(p, "Facility", _
            "Create the primary service facility before the billing provider so provider addresses can match the facility.")
        y = AddRow(p, y, "Facility Name", TxFacilityName, False)
        ' The Place of Service combo sits between the facility name and the address block; the
        ' checkbox below copies the company address into the fields after it.
        y = AddFacilityPlaceOfServiceRow(p, y)
        ChUseCompanyAddress = New CheckBox()
        ChUseCompanyAddress.Text = "Use Biller / Company Address"
        ChUseCompanyAddress.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)
        ChUseCompanyAddress.ForeColor = Color.FromArgb(19, 78, 74)
        ChUseCompanyAddress.SetBounds(PAD, y, 260, FIELD_H)
        AddHandler ChUseCompanyAddress.CheckedChanged, AddressOf OnUseCompanyAddressChanged
        p.Controls.Add(ChUseCompanyAddress)
        ' The checkbox is one field high and takes 34 px instead of a full ROW_H, since it has no
        ' label line.
        y += 34
        y = AddRow(p, y, "Address 1", TxFacilityAddr, False)
        y = AddRow(p, y, "Address 2", TxFacilityAddr2, False)
        y = AddRowHalf(p, y, "Zip Code", TxFacilityZip, "City", TxFacilityCity, 130)
        BtFacilityZipLookup = AddZipLookupButton(p, TxFacilityZip)
        AddHandler BtFacilityZipLookup.Click, AddressOf OnFacilityZipLookupClick
        y = AddRow(p, y, "State (2-letter)", TxFacilityState, False)
        ' The facility phone is the variant without an extension, while the provider phone below
        ' uses the default, which allows one.
        y = AddPhoneRow(p, y, "Phone", TxFacilityPhone, False)
        AddHandler TxFacilityZip.Leave, AddressOf OnFacilityZipLeave
        AddHandler TxFacilityZip.TextChanged, AddressOf OnFacilityZipTextChanged
    End Sub

    Private Sub BuildStep2(ByVal p As Panel)
        ' Billing Provider
        Dim y = StepHeader(p, "Billing Provider", _
            "The provider whose name appears in Box 33 of CMS-1500 claims.")
        Dim fieldWidth As Integer = 626
        y = AddRowHalf(p, y, "First Name", TxProvFirst, "Last Name", TxProvLast)
        y = AddRow(p, y, "NPI", TxProvNPI, False)
        ' The explicit width equals AddRowHalf's own default of 307, so Tax ID and Taxonomy Code
        ' split the row evenly.
        y = AddRowHalf(p, y, "Tax ID (EIN)", TxProvTaxId, "Taxonomy Code", TxProvTaxonomy, (fieldWidth - 12) \ 2)
        Dim providerAddressLabel = New Label()
        providerAddressLabel.Text = "Address"
        providerAddressLabel.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)
        providerAddressLabel.ForeColor = Color.FromArgb(19, 78, 74)
        providerAddressLabel.SetBounds(PAD, y, fieldWidth, 20)
        p.Controls.Add(providerAddressLabel)
        ChUseFacilityAddress = New CheckBox()
        ChUseFacilityAddress.Text = "Use Facility Address"
        ChUseFacilityAddress.Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)
        ChUseFacilityAddress.ForeColor = Color.FromArgb(19, 78, 74)
        ChUseFacilityAddress.SetBounds(PAD, y + FIELD_H, 220, FIELD_H)
        AddHandler ChUseFacilityAddress.CheckedChanged, AddressOf OnUseFacilityAddressChanged
        p.Controls.Add(ChUseFacilityAddress)
        ' The 56 px covers the 20 px Address caption plus the checkbox placed at y + FIELD_H, with
        ' a gap before Address 1.
        y += 56
        y = AddRow(p, y, "Address 1", TxProvAddr, False)
        y = AddRow(p, y, "Address 2", TxProvAddr2, False)
        y = AddRowHalf(p, y, "Zip Code", TxProvZip, "City", TxProvCity, 130)
        y = AddRow(p, y, "State (2-letter)", TxProvState, False)
        y = AddPhoneRow(p, y, "Phone", TxProvPhone)
        AddHandler TxProvZip.Leave, AddressOf OnProviderZipLeave
        AddHandler TxProvZip.TextChanged, AddressOf OnProviderZipTextChanged

        Dim note = New Label()
        note.Text = "You can add more providers later from Setup > Providers."
        note.Font = New Font("Segoe UI", 8.0!)
        note.ForeColor = Color.FromArgb(148, 163, 184)
        note.SetBounds(PAD, y + 20, fieldWidth, 18)
        p.Controls.Add(note)
    End Sub

    Private Sub BuildStep3(ByVal p As Panel)
        ' Procedure Codes (optional)
        Dim y = StepHeader(p, "Procedure Codes", _
            "Optional - select common procedure codes to import. You can skip this step.")

        ' Category dropdown
        Dim lblCat = New Label()
        lblCat.Text = "Category"
        lblCat.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        lblCat.ForeColor = Color.FromArgb(51, 65, 85)
        lblCat.SetBounds(PAD, y, 120, 18)
        p.Controls.Add(lblCat)

        CmProcCategory = New ComboBox()
        CmProcCategory.DropDownStyle = ComboBoxStyle.DropDownList
        CmProcCategory.Font = New Font("Segoe UI", 9.0!)
        CmProcCategory.SetBounds(PAD, y + 20, 260, FIELD_H)
        AddHandler CmProcCategory.SelectedIndexChanged, AddressOf OnProcCategoryChanged
        p.Controls.Add(CmProcCategory)

        BtProcSelectAll = MakeButton("Select All", 312, y + 20, 90, FIELD_H, False)
        AddHandler BtProcSelectAll.Click, AddressOf OnProcSelectAll
        p.Controls.Add(BtProcSelectAll)

        BtProcClearAll = MakeButton("Clear All", 410, y + 20, 90, FIELD_H, False)
        AddHandler BtProcClearAll.Click, AddressOf OnProcClearAll
        p.Controls.Add(BtProcClearAll)

        ' CheckedListBox for codes
        ClProcCodes = New CheckedListBox()
        ClProcCodes.CheckOnClick = True
        ClProcCodes.Font = New Font("Segoe UI", 9.0!)
        ' The list fills the rest of the panel: with y = 100 and CONTENT_H = 610 it starts at 158
        ' and is 610 - 100 - 78 = 432 px high, ending at 590.
        ClProcCodes.SetBounds(PAD, y + 58, 626, CONTENT_H - y - 78)
        ClProcCodes.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        p.Controls.Add(ClProcCodes)

        ' Must run after ClProcCodes exists: setting SelectedIndex inside it raises
        ' SelectedIndexChanged, which loads the codes into ClProcCodes.
        LoadProcedureCategories()
    End Sub

    Private Sub BuildStep5(ByVal p As Panel)
        ' Centers a 160 px block (icon, title and summary) vertically; with CONTENT_H = 610 the
        ' icon starts at (610 - 160) \ 2 = 225.
        Dim cy As Integer = (CONTENT_H - 160) \ 2   ' center vertically
        Dim iconLbl = New Label()
        iconLbl.Text = "✓"
        iconLbl.Font = New Font("Segoe UI", 42.0!, FontStyle.Bold)
        iconLbl.ForeColor = Color.FromArgb(34, 197, 94)
        iconLbl.TextAlign = ContentAlignment.MiddleCenter
        iconLbl.SetBounds(0, cy, CONTENT_W, 64)
        p.Controls.Add(iconLbl)

        Dim titleLbl = New Label()
        titleLbl.Text = "You're All Set!"
        titleLbl.Font = New Font("Segoe UI", 16.0!, FontStyle.Bold)
        titleLbl.ForeColor = Color.FromArgb(15, 23, 42)
        titleLbl.TextAlign = ContentAlignment.MiddleCenter
        titleLbl.SetBounds(0, cy + 70, CONTENT_W, 34)
        p.Controls.Add(titleLbl)

        Dim summaryLbl = New Label()
        summaryLbl.Text = "RalmeVio PM is ready. Everything you set up here can be changed anytime from the System menu."
        summaryLbl.Font = New Font("Segoe UI", 9.0!)
        summaryLbl.ForeColor = Color.FromArgb(100, 116, 139)
        summaryLbl.TextAlign = ContentAlignment.MiddleCenter
        summaryLbl.SetBounds(PAD, cy + 112, 626, 36)
        summaryLbl.AutoSize = False
        p.Controls.Add(summaryLbl)
    End Sub

#End Region

#Region " Pre-fill existing data "

    ''' <summary>
    ''' Each of the three sections has its own Try, so a failure reading one table leaves the other
    ''' steps' fields as they are; any empty result leaves its fields blank.
    ''' </summary>
    Private Sub PreFillData()
        ' Practice info from SYSINFO
        Try
            Dim dv = Main.DM.GetData("SELECT NAME, ADDRESS1, ADDRESS2, CITY, IDSTATE, ZIP, PHONE, FAX, EMAIL FROM SYSINFO LIMIT 1")
            If dv IsNot Nothing AndAlso dv.Count > 0 Then
                TxPracticeName.Text = dv(0)("NAME").ToString().Trim()
                TxPracticeAddr.Text = dv(0)("ADDRESS1").ToString().Trim()
                TxPracticeAddr2.Text = dv(0)("ADDRESS2").ToString().Trim()
                ' When the stored zip has 5 digits, this fires OnPracticeZipTextChanged. The saved
                ' City, set on the next line, then replaces the ZIPCODES city.
                TxPracticeZip.Text = dv(0)("ZIP").ToString().Trim()
                TxPracticeCity.Text = dv(0)("CITY").ToString().Trim()
                TxPracticePhone.Text = dv(0)("PHONE").ToString().Trim()
                TxPracticeFax.Text = dv(0)("FAX").ToString().Trim()
                TxPracticeEmail.Text = dv(0)("EMAIL").ToString().Trim()
                Dim practiceStateId As Integer = 0
                ' A NULL or non-numeric IDSTATE makes CInt throw, the empty Catch keeps 0, and the
                ' state box stays empty.
                Try : practiceStateId = CInt(dv(0)("IDSTATE")) : Catch : End Try
                If practiceStateId > 0 Then
                    ' States are stored by id, so the two-letter CODE is read back from STATES;
                    ' GetStateId does the reverse when saving.
                    TxPracticeState.Text = Main.DM.GetDataFieldString("SELECT CODE FROM STATES WHERE ID=" & practiceStateId.ToString() & " LIMIT 1").Trim()
                End If
            End If
        Catch
        End Try

        ' Facility data if already created
        Try
            ' Only the lowest-id facility is shown, which matches the row SaveFacility falls back
            ' to when SavedFacilityId is 0.
            Dim dv = Main.DM.GetData("SELECT ID, FACILITY, ADDRESS, CITY, IDSTATE, ZIP, PHONE, IDSERVPL FROM FACILITY ORDER BY ID LIMIT 1")
            If dv IsNot Nothing AndAlso dv.Count > 0 Then
                Try : SavedFacilityId = CInt(dv(0)("ID")) : Catch : End Try
                TxFacilityName.Text = dv(0)("FACILITY").ToString().Trim()
                TxFacilityAddr.Text = dv(0)("ADDRESS").ToString().Trim()
                ' A five-digit zip here triggers the city and state lookup; City on the next line,
                ' and State when IDSTATE is set, replace what the lookup put in.
                TxFacilityZip.Text = dv(0)("ZIP").ToString().Trim()
                TxFacilityCity.Text = dv(0)("CITY").ToString().Trim()
                TxFacilityPhone.Text = dv(0)("PHONE").ToString().Trim()
                Dim facilityStateId As Integer = 0
                Try : facilityStateId = CInt(dv(0)("IDSTATE")) : Catch : End Try
                If facilityStateId > 0 Then
                    TxFacilityState.Text = Main.DM.GetDataFieldString("SELECT CODE FROM STATES WHERE ID=" & facilityStateId.ToString() & " LIMIT 1").Trim()
                End If
                If CmFacilityServPl IsNot Nothing Then
                    Try : CmFacilityServPl.Value = CInt(dv(0)("IDSERVPL")) : Catch : End Try
                    ' A missing or zero IDSERVPL falls back to the SERVPL row with CODE '11',
                    ' which GetDefaultServPlId creates if it is absent.
                    If CmFacilityServPl.Value = 0 Then CmFacilityServPl.Value = GetDefaultServPlId()
                End If
            End If
        Catch
        End Try

        ' Billing provider data if already created
        Try
            ' Only rows with a nonzero PROVIDER flag are considered, and the lowest id among them
            ' is shown.
            Dim dv = Main.DM.GetData("SELECT FIRSTNAME, LASTNAME, PROVNPI, TAXID, TAXONOMY, ADDRESS1, ADDRESS2, CITY, IDSTATE, ZIP, PHONE FROM PHYS WHERE PROVIDER<>0 ORDER BY ID LIMIT 1")
            If dv IsNot Nothing AndAlso dv.Count > 0 Then
                TxProvFirst.Text = dv(0)("FIRSTNAME").ToString().Trim()
                TxProvLast.Text = dv(0)("LASTNAME").ToString().Trim()
                TxProvNPI.Text = dv(0)("PROVNPI").ToString().Trim()
                TxProvTaxId.Text = dv(0)("TAXID").ToString().Trim()
                TxProvTaxonomy.Text = dv(0)("TAXONOMY").ToString().Trim()
                TxProvAddr.Text = dv(0)("ADDRESS1").ToString().Trim()
                TxProvAddr2.Text = dv(0)("ADDRESS2").ToString().Trim()
                TxProvZip.Text = dv(0)("ZIP").ToString().Trim()
                TxProvCity.Text = dv(0)("CITY").ToString().Trim()
                TxProvPhone.Text = dv(0)("PHONE").ToString().Trim()
                Dim provStateId As Integer = 0
                Try : provStateId = CInt(dv(0)("IDSTATE")) : Catch : End Try
                If provStateId > 0 Then
                    TxProvState.Text = Main.DM.GetDataFieldString("SELECT CODE FROM STATES WHERE ID=" & provStateId.ToString() & " LIMIT 1").Trim()
                End If
            End If
        Catch
        End Try
    End Sub

#End Region

#Region " Navigation "

    ''' <summary>
    ''' A False from SaveCurrentStep means an error message was already shown, so the step stays
    ''' put. On the last step the save is a no-op and the wizard completes instead of advancing.
    ''' </summary>
    Private Sub OnNext(ByVal sender As Object, ByVal e As EventArgs)
        If Not SaveCurrentStep() Then Return
        If CurrentStep < TOTAL_STEPS - 1 Then
            CurrentStep += 1
            UpdateDisplay()
        Else
            MarkComplete()
        End If
    End Sub

    ''' <summary>
    ''' Going back saves nothing; edits on the step being left stay in the controls and are saved
    ''' only when Next leaves that step again.
    ''' </summary>
    Private Sub OnBack(ByVal sender As Object, ByVal e As EventArgs)
        If CurrentStep > 0 Then
            CurrentStep -= 1
            UpdateDisplay()
        End If
    End Sub

    ''' <summary>
    ''' Skipping saves nothing typed on the current step; MarkComplete still records first run as
    ''' done.
    ''' </summary>
    Private Sub OnSkip(ByVal sender As Object, ByVal e As EventArgs)
        Dim result = MessageBox.Show( _
            "Skip the setup wizard? You can run through it anytime by going to Help > First Time Setup.", _
            "Skip Setup", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = DialogResult.Yes Then MarkComplete()
    End Sub

    ''' <summary>
    ''' Called after every step change; it is the only place that sets panel visibility, sidebar
    ''' styling and the nav button states.
    ''' </summary>
    Private Sub UpdateDisplay()
        ' Show/hide content panels
        For i = 0 To TOTAL_STEPS - 1
            StepPanels(i).Visible = (i = CurrentStep)
        Next

        ' Update sidebar
        For i = 0 To TOTAL_STEPS - 1
            ' The current step is bold on a tinted row; earlier and later steps stay regular
            ' weight on a transparent row and differ only in text color.
            If i = CurrentStep Then
                SidebarRows(i).BackColor = Color.FromArgb(218, 242, 236)
                SidebarLabels(i).ForeColor = Color.FromArgb(19, 78, 74)
                SidebarLabels(i).Font = New Font("Segoe UI", 9.0!, FontStyle.Bold)
            ElseIf i < CurrentStep Then
                SidebarRows(i).BackColor = Color.Transparent
                SidebarLabels(i).ForeColor = Color.FromArgb(71, 85, 105)
                SidebarLabels(i).Font = New Font("Segoe UI", 9.0!)
            Else
                SidebarRows(i).BackColor = Color.Transparent
                SidebarLabels(i).ForeColor = Color.FromArgb(51, 65, 85)
                SidebarLabels(i).Font = New Font("Segoe UI", 9.0!)
            End If
        Next

        BtBack.Enabled = (CurrentStep > 0)
        ' On the finish page Next is relabeled to open the application and Skip is hidden, since
        ' OnNext then calls MarkComplete directly.
        Dim isLast As Boolean = (CurrentStep = TOTAL_STEPS - 1)
        BtNext.Text = If(isLast, "Open RalmeVio PM", "Next →")
        BtSkip.Visible = Not isLast
    End Sub

    ''' <summary>
    ''' Returning True lets navigation continue. The procedure-code step cannot fail because
    ''' SaveProcedureCodes swallows per-row errors, and the finish page has nothing to save.
    ''' </summary>
    Private Function SaveCurrentStep() As Boolean
        Select Case CurrentStep
            Case 0 : Return SavePracticeInfo()
            Case 1 : Return SaveFacility()
            Case 2 : Return SaveBillingProvider()
            Case 3 : SaveProcedureCodes() : Return True
            Case Else : Return True
        End Select
    End Function

#End Region

#Region " Save methods "

    ''' <summary>
    ''' If every field is blank, nothing is written and the step counts as saved, so the user can
    ''' move on without entering company data.
    ''' </summary>
    Private Function SavePracticeInfo() As Boolean
        If TxPracticeName.Text.Trim().Length = 0 AndAlso TxPracticeAddr.Text.Trim().Length = 0 AndAlso _
           TxPracticeAddr2.Text.Trim().Length = 0 AndAlso TxPracticeCity.Text.Trim().Length = 0 AndAlso _
           TxPracticeState.Text.Trim().Length = 0 AndAlso TxPracticeZip.Text.Trim().Length = 0 AndAlso _
           PhoneValue(TxPracticePhone).Length = 0 AndAlso PhoneValue(TxPracticeFax).Length = 0 AndAlso _
           TxPracticeEmail.Text.Trim().Length = 0 Then Return True
        Try
            Dim idState = GetStateId(TxPracticeState.Text.Trim())
            ' When any SYSINFO row exists it is updated in place with one UPDATE; otherwise a new
            ' row is built through the SysInfo data object.
            If Main.DM.GetDataCount("SELECT COUNT(*) FROM SYSINFO") > 0 Then
                Main.DM.Execute("UPDATE SYSINFO SET NAME='" & Esc(TxPracticeName.Text.Trim()) & _
                    "',ADDRESS1='" & Esc(TxPracticeAddr.Text.Trim()) & _
                    "',ADDRESS2='" & Esc(TxPracticeAddr2.Text.Trim()) & _
                    "',CITY='" & Esc(TxPracticeCity.Text.Trim()) & _
                    "',IDSTATE=" & idState.ToString() & _
                    ",ZIP='" & Esc(TxPracticeZip.Text.Trim()) & _
                    "',PHONE='" & Esc(PhoneValue(TxPracticePhone)) & _
                    "',FAX='" & Esc(PhoneValue(TxPracticeFax)) & _
                    "',EMAIL='" & Esc(TxPracticeEmail.Text.Trim()) & "'")
            Else
                Dim rw As DataRow = Main.DM.SysInfo.GetRowAddById(0)
                ' Runs before the field assignments below, so explicit values such as
                ' PROVIDER=True win. It runs only on new rows, so flags on existing rows are
                ' kept.
                SetKnownBooleanDefaults(rw)
                rw("NAME") = TxPracticeName.Text.Trim()
                rw("ADDRESS1") = TxPracticeAddr.Text.Trim()
                rw("ADDRESS2") = TxPracticeAddr2.Text.Trim()
                rw("CITY") = TxPracticeCity.Text.Trim()
                rw("IDSTATE") = idState
                rw("ZIP") = TxPracticeZip.Text.Trim()
                rw("PHONE") = PhoneValue(TxPracticePhone)
                rw("FAX") = PhoneValue(TxPracticeFax)
                rw("EMAIL") = TxPracticeEmail.Text.Trim()
                Main.DM.SysInfo.SaveRowById(rw, 0)
            End If
            ' Reloaded after either path so the values held by Main.SI match what was just
            ' written.
            Main.SI.LoadData()
        Catch ex As Exception
            MessageBox.Show("Could not save company information: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function

    Private Function SaveFacility() As Boolean
        ' The facility name is the only required field; a blank name skips the save and keeps
        ' SavedFacilityId unchanged.
        If TxFacilityName.Text.Trim().Length = 0 Then Return True
        Try
            Dim facilityId As Integer = 0
            ' Prefers the id loaded or saved earlier; otherwise the lowest FACILITY id, and if
            ' none exists (CInt of an empty string throws) the id stays 0 and a new row is
            ' created.
            If SavedFacilityId > 0 Then
                facilityId = SavedFacilityId
            Else
                Dim idStr = Main.DM.GetDataFieldString("SELECT ID FROM FACILITY ORDER BY ID LIMIT 1")
                Try : facilityId = CInt(idStr) : Catch : End Try
            End If

            Dim rw As DataRow
            If facilityId > 0 Then
                rw = Main.DM.Facility.GetRowById(facilityId)
                ' If the id points at a row that can no longer be read, a new row is added
                ' instead, with the boolean columns defaulted first.
                If rw Is Nothing Then rw = Main.DM.Facility.GetRowAddById(0) : SetKnownBooleanDefaults(rw)
            Else
                rw = Main.DM.Facility.GetRowAddById(0)
                SetKnownBooleanDefaults(rw)
            End If

            If rw Is Nothing Then Return False
            rw("FACILITY") = TxFacilityName.Text.Trim()
            ' The code is the name with spaces removed, upper-cased and cut to 5 characters, e.g.
            ' "Main Street Clinic" becomes "MAINS".
            rw("CODE") = MakeCode(TxFacilityName.Text.Trim(), 5)
            ' The facility has one address line, so Address 2 follows Address 1 on it.
            rw("ADDRESS") = (TxFacilityAddr.Text.Trim() & " " & TxFacilityAddr2.Text.Trim()).Trim()
            rw("CITY") = TxFacilityCity.Text.Trim()
            rw("IDSTATE") = GetStateId(TxFacilityState.Text.Trim())
            rw("IDSERVPL") = GetFacilityServPlId()
            rw("ZIP") = TxFacilityZip.Text.Trim()
            rw("PHONE") = PhoneValue(TxFacilityPhone)
            ' The P-prefixed columns get the same name, address, city, state, zip and phone as the
            ' main ones, so both sets of facility columns agree after the wizard.
            rw("PNAME") = TxFacilityName.Text.Trim()
            rw("PADDRESS") = (TxFacilityAddr.Text.Trim() & " " & TxFacilityAddr2.Text.Trim()).Trim()
            rw("PCITY") = TxFacilityCity.Text.Trim()
            rw("PIDSTATE") = GetStateId(TxFacilityState.Text.Trim())
            rw("PZIP") = TxFacilityZip.Text.Trim()
            rw("PPHONE") = PhoneValue(TxFacilityPhone)
            ' The id returned by the save is kept so that a later Next on this step updates the
            ' same row, and so the provider saved next can point at it.
            SavedFacilityId = Main.DM.Facility.SaveRowById(rw, facilityId)
        Catch ex As Exception
            MessageBox.Show("Could not save facility: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function

    Private Function SaveBillingProvider() As Boolean
        Dim fName As String = TxProvFirst.Text.Trim()
        Dim lName As String = TxProvLast.Text.Trim()
        Dim npi As String = TxProvNPI.Text.Trim()

        ' Both first and last name are needed; if either is blank the provider step is skipped
        ' without error, and NPI and the other fields are not checked.
        If fName.Length = 0 OrElse lName.Length = 0 Then Return True

        Try
            Dim physId As Integer = 0
            ' Reuses the lowest-id PHYS row flagged PROVIDER=1, so running the wizard again
            ' updates that provider rather than adding another.
            Dim idStr = Main.DM.GetDataFieldString("SELECT ID FROM PHYS WHERE PROVIDER=1 ORDER BY ID LIMIT 1")
            Try : physId = CInt(idStr) : Catch : End Try

            Dim rw As DataRow
            If physId > 0 Then
                rw = Main.DM.Phys.GetRowById(physId)
                If rw Is Nothing Then rw = Main.DM.Phys.GetRowAddById(0) : SetKnownBooleanDefaults(rw)
            Else
                rw = Main.DM.Phys.GetRowAddById(0)
                SetKnownBooleanDefaults(rw)
            End If

            If rw Is Nothing Then Return False
            rw("FIRSTNAME") = fName
            rw("LASTNAME") = lName
            rw("MIDDLENAME") = ""
            rw("PROVNPI") = npi
            ' The same NPI goes into both PROVNPI and BILLNPI.
            rw("BILLNPI") = npi
            rw("TAXID") = TxProvTaxId.Text.Trim()
            rw("TAXISSSN") = False
            rw("TAXONOMY") = TxProvTaxonomy.Text.Trim()
            rw("PROVIDER") = True
            rw("PROVREF") = False
            rw("ROOM") = False
            rw("ENSCHEDULE") = False
            rw("ISADJWTIME") = False
            rw("ISCOMPANY") = False
            rw("ISAPI") = False
            rw("ISPRINTADDRESS") = False
            rw("ADDRESS1") = TxProvAddr.Text.Trim()
            rw("ADDRESS2") = TxProvAddr2.Text.Trim()
            rw("ZIP") = TxProvZip.Text.Trim()
            rw("CITY") = TxProvCity.Text.Trim()
            rw("IDSTATE") = GetStateId(TxProvState.Text.Trim())
            rw("PHONE") = PhoneValue(TxProvPhone)
            ' Zero when no facility was loaded or saved on step 1.
            rw("IDFACILITY") = SavedFacilityId
            ' Last name then first name, with spaces removed and cut to 8 characters, e.g. "Smith"
            ' + "John" gives "SMITHJOH".
            rw("CODE") = MakeCode(lName & fName, 8)
            Dim name33 = (lName & ", " & fName)
            ' Stored as "Last, First" and cut to 40 characters.
            If name33.Length > 40 Then name33 = name33.Substring(0, 40)
            rw("NAME33") = name33
            Main.DM.Phys.SaveRowById(rw, physId)
        Catch ex As Exception
            MessageBox.Show("Could not save provider: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function

    Private Sub SaveProcedureCodes()
        ' With nothing checked the method returns before the reload call at the end.
        If ClProcCodes Is Nothing OrElse ClProcCodes.CheckedItems.Count = 0 Then Return

        ' Only items in the list at this moment are read; changing the category clears the list,
        ' so checks made under an earlier category are not imported.
        For Each item In ClProcCodes.CheckedItems
            Dim choice As ProcCodeChoice = TryCast(item, ProcCodeChoice)
            If choice Is Nothing Then Continue For

            ' Codes are compared trimmed and upper-cased, and the same form is used in the
            ' existence query, so "99213 " and "99213" count as one code.
            Dim code As String = choice.Code.Trim().ToUpper()
            Dim procName As String = choice.Name.Trim()
            Dim unit As Decimal = choice.Unit
            If code.Length = 0 OrElse procName.Length = 0 Then Continue For
            ' A zero or negative unit, including the 0 left by a failed parse in LoadCodesFile, is
            ' stored as 1.
            If unit <= 0 Then unit = 1

            Dim existingId As String = Main.DM.GetDataFieldString("SELECT ID FROM PROCCODE WHERE trim(upper(code))='" & Esc(code) & "' LIMIT 1")
            ' Codes already in PROCCODE are skipped, so their existing rows are never overwritten
            ' and re-running the import adds only new codes.
            If existingId.Trim().Length > 0 Then Continue For

            Try
                Dim rw As DataRow = Main.DM.ProcCode.GetRowAddById(0)
                SetKnownBooleanDefaults(rw)
                ' CODE is cut to 10 characters and NAME to 250; the price columns start at zero.
                rw("CODE") = If(code.Length > 10, code.Substring(0, 10), code)
                rw("NAME") = If(procName.Length > 250, procName.Substring(0, 250), procName)
                rw("NAME2") = ""
                rw("DOLLARS") = 0D
                rw("COST") = 0D
                rw("UNIT") = unit
                rw("ISDOLLARS") = True
                rw("ISANESTHESIA") = choice.IsAnesthesia
                Main.DM.ProcCode.SaveRowById(rw, 0)
            Catch
            End Try
        Next
        ' Called once after the whole loop rather than per row.
        Main.DM.LoadalProcCode(Nothing, -1, True)
    End Sub

#End Region

#Region " Exit "

    ''' <summary>
    ''' Sets the first-run flag before closing, for both finish and skip.
    ''' </summary>
    Private Sub MarkComplete()
        Main.SetFirstRunCompleted(True)
        Me.Close()
    End Sub

#End Region

#Region " Helpers "

    Private Sub OnPracticeZipLeave(ByVal sender As Object, ByVal e As EventArgs)
        FillCityStateFromZip(TxPracticeZip, TxPracticeCity, TxPracticeState)
    End Sub

    ''' <summary>
    ''' Leave runs the lookup whenever focus leaves the zip box; TextChanged runs it only once the
    ''' text holds five digits, so partial typing does not clear City or State.
    ''' </summary>
    Private Sub OnPracticeZipTextChanged(ByVal sender As Object, ByVal e As EventArgs)
        FillCityStateFromZipWhenComplete(TxPracticeZip, TxPracticeCity, TxPracticeState)
    End Sub

    Private Sub OnFacilityZipLeave(ByVal sender As Object, ByVal e As EventArgs)
        FillCityStateFromZip(TxFacilityZip, TxFacilityCity, TxFacilityState)
    End Sub

    Private Sub OnFacilityZipTextChanged(ByVal sender As Object, ByVal e As EventArgs)
        FillCityStateFromZipWhenComplete(TxFacilityZip, TxFacilityCity, TxFacilityState)
    End Sub

    Private Sub OnProviderZipLeave(ByVal sender As Object, ByVal e As EventArgs)
        FillCityStateFromZip(TxProvZip, TxProvCity, TxProvState)
    End Sub

    Private Sub OnProviderZipTextChanged(ByVal sender As Object, ByVal e As EventArgs)
        FillCityStateFromZipWhenComplete(TxProvZip, TxProvCity, TxProvState)
    End Sub

    ''' <summary>
    ''' Acts only when the box becomes checked; unchecking leaves the copied values in place.
    ''' Setting TxProvZip fires its zip lookup, and the City and State copies that follow then
    ''' replace the lookup result.
    ''' </summary>
    Private Sub OnUseFacilityAddressChanged(ByVal sender As Object, ByVal e As EventArgs)
        If ChUseFacilityAddress Is Nothing OrElse Not ChUseFacilityAddress.Checked Then Return
        TxProvAddr.Text = TxFacilityAddr.Text
        TxProvAddr2.Text = TxFacilityAddr2.Text
        TxProvZip.Text = TxFacilityZip.Text
        TxProvCity.Text = TxFacilityCity.Text
        TxProvState.Text = TxFacilityState.Text
        TxProvPhone.Text = TxFacilityPhone.Text
    End Sub

    ''' <summary>
    ''' Copies the company fields into the facility fields as they are at the moment of checking;
    ''' later edits to the company step are not followed.
    ''' </summary>
    Private Sub OnUseCompanyAddressChanged(ByVal sender As Object, ByVal e As EventArgs)
        If ChUseCompanyAddress Is Nothing OrElse Not ChUseCompanyAddress.Checked Then Return
        TxFacilityAddr.Text = TxPracticeAddr.Text
        TxFacilityAddr2.Text = TxPracticeAddr2.Text
        TxFacilityZip.Text = TxPracticeZip.Text
        TxFacilityCity.Text = TxPracticeCity.Text
        TxFacilityState.Text = TxPracticeState.Text
        TxFacilityPhone.Text = TxPracticePhone.Text
    End Sub

    ''' <summary>
    ''' SelectedIndex is the category's position in LoadProcedureCategories, which
    ''' LoadProcedureCodeList maps to a resource file.
    ''' </summary>
    Private Sub OnProcCategoryChanged(ByVal sender As Object, ByVal e As EventArgs)
        If CmProcCategory Is Nothing Then Return
        LoadProcedureCodeList(CmProcCategory.SelectedIndex)
    End Sub

    ''' <summary>
    ''' SetItemChecked on each index checks every code shown; only the current category is affected
    ''' because the list holds just that category.
    ''' </summary>
    Private Sub OnProcSelectAll(ByVal sender As Object, ByVal e As EventArgs)
        If ClProcCodes Is Nothing Then Return
        For i = 0 To ClProcCodes.Items.Count - 1
            ClProcCodes.SetItemChecked(i, True)
        Next
    End Sub

    Private Sub OnProcClearAll(ByVal sender As Object, ByVal e As EventArgs)
        If ClProcCodes Is Nothing Then Return
        For i = 0 To ClProcCodes.Items.Count - 1
            ClProcCodes.SetItemChecked(i, False)
        Next
    End Sub

    ''' <summary>
    ''' One importable procedure code shown in ClProcCodes; the fields are read-only and are read
    ''' back by SaveProcedureCodes from CheckedItems.
    ''' </summary>
    Private Class ProcCodeChoice
        Public ReadOnly Code As String
        Public ReadOnly Name As String
        Public ReadOnly Unit As Decimal
        Public ReadOnly IsAnesthesia As Boolean

        Public Sub New(ByVal codeValue As String, ByVal nameValue As String, Optional ByVal unitValue As Decimal = 1D, Optional ByVal isAnesthesiaValue As Boolean = False)
            Code = codeValue
            Name = nameValue
            Unit = unitValue
            IsAnesthesia = isAnesthesiaValue
        End Sub

        ''' <summary>
        ''' The list shows each item as "code - name".
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Code & " - " & Name
        End Function
    End Class

    Private Sub LoadProcedureCategories()
        ' Guards against adding the categories twice; the order of this list must match the Select
        ' Case in LoadProcedureCodeList.
        If CmProcCategory Is Nothing OrElse CmProcCategory.Items.Count > 0 Then Return

        CmProcCategory.Items.AddRange(New Object() {
            "All Codes",
            "Anesthesiologist",
            "Chiropractic",
            "DME",
            "Mental Health",
            "Ophthalmologist",
            "Physical Therapy",
            "Podiatrist",
            "Surgery"
        })
        ' Selecting index 0 raises SelectedIndexChanged, which fills the list with the All Codes
        ' file immediately.
        CmProcCategory.SelectedIndex = 0
    End Sub

    Private Sub LoadProcedureCodeList(ByVal index As Integer)
        If ClProcCodes Is Nothing Then Return
        ClProcCodes.Items.Clear()

        ' Any index outside 0 to 8, such as -1 when nothing is selected, leaves the list empty
        ' after the Clear above.
        Select Case index
            Case 0 ' All Codes
                LoadCodesFile("RalmeVio.ALLCODES.CSV")
            Case 1 ' Anesthesiologist
                LoadCodesFile("RalmeVio.ANESTHESIOLOGIST.CSV")
            Case 2 ' Chiropractic
                LoadCodesFile("RalmeVio.Chiropractic.csv")
            Case 3 ' DME
                LoadCodesFile("RalmeVio.DME.csv")
            Case 4 ' Mental Health
                LoadCodesFile("RalmeVio.MentalHealth.csv")
            Case 5 ' Ophthalmologist
                LoadCodesFile("RalmeVio.Ophthalmologist.csv")
            Case 6 ' Physical Therapy
                LoadCodesFile("RalmeVio.PhysicalTherapy.csv")
            Case 7 ' Podiatrist
                LoadCodesFile("RalmeVio.Podiatrist.csv")
            Case 8 ' Surgery
                LoadCodesFile("RalmeVio.Surgery.csv")
        End Select

    End Sub

    Private Sub LoadCodesFile(ByVal fileName As String)
        Try
            ' Files are read as embedded resources from the assembly containing FrMain; a missing
            ' resource name gives Nothing and an empty list with no error.
            Using stream = GetType(FrMain).Assembly.GetManifestResourceStream(fileName)
                If stream Is Nothing Then Exit Sub

                Using reader = New StreamReader(stream)
                    While Not reader.EndOfStream
                        ' Each line is pipe-separated as code|name and optionally a unit; lines
                        ' with fewer than two fields, or with an empty code or name, are skipped.
                        Dim parts = reader.ReadLine().Split("|"c)
                        If parts.Length < 2 Then Continue While

                        Dim code As String = parts(0).Trim().ToUpper()
                        Dim procName As String = parts(1).Trim()
                        Dim unit As Decimal = 1D
                        Dim hasUnit As Boolean = False
                        If parts.Length > 2 Then
                            ' If the third field is not a number, TryParse sets unit to 0 while
                            ' hasUnit is still True; the 0 becomes 1 when the code is saved.
                            Decimal.TryParse(parts(2).Trim(), unit)
                            hasUnit = True
                        End If
                        If code.Length = 0 OrElse procName.Length = 0 Then Continue While

                        ' Items are added unchecked; any read error ends loading silently and
                        ' keeps the items added so far.
                        ClProcCodes.Items.Add(New ProcCodeChoice(code, procName, unit, hasUnit), False)
                    End While
                End Using
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Gate used by the TextChanged handlers: "02134-1234" normalizes to five digits and triggers a
    ''' lookup, while "021" does nothing.
    ''' </summary>
    Private Sub FillCityStateFromZipWhenComplete(ByVal txZip As TextBox, ByVal txCity As TextBox, ByVal txState As TextBox)
        If NormalizeZip(txZip.Text).Length <> 5 Then Exit Sub
        FillCityStateFromZip(txZip, txCity, txState)
    End Sub

    ''' <summary>
    ''' When a match is found, City and State are overwritten unconditionally, even if the user
    ''' typed them; a zip with no match, or any error, leaves both boxes untouched.
    ''' </summary>
    Private Sub FillCityStateFromZip(ByVal txZip As TextBox, ByVal txCity As TextBox, ByVal txState As TextBox)
        Try
            Dim zip As String = NormalizeZip(txZip.Text)
            If zip.Length <> 5 Then Exit Sub

            ' Prefers a row for this zip that has a state, highest LRU first, so a city the user
            ' picked before in the lookup dialog wins; the second query falls back to any row for
            ' the zip.
            Dim dv = Main.DM.GetData("SELECT ID FROM ZIPCODES WHERE ZIPCODE='" & Esc(zip) & "' AND IFNULL(STATE,'')<>'' ORDER BY LRU DESC LIMIT 1")
            If dv Is Nothing OrElse dv.Count = 0 Then
                dv = Main.DM.GetData("SELECT ID FROM ZIPCODES WHERE ZIPCODE='" & Esc(zip) & "' LIMIT 1")
            End If
            If dv Is Nothing OrElse dv.Count = 0 Then Exit Sub

            Dim zipId As Integer = 0
            Try : zipId = CInt(dv(0)("ID")) : Catch : End Try
            If zipId <= 0 Then Exit Sub

            Dim rwZip As DataRow = Main.DM.ZipCodes.GetRowById2(zipId)
            If rwZip Is Nothing Then Exit Sub

            Dim city As String = rwZip("CITY").ToString().Trim()
            Dim state As String = rwZip("STATE").ToString().Trim()
            ' If the chosen row has no state, the state is taken from any other row for the same
            ' zip that has one.
            If state.Length = 0 Then
                state = Main.DM.GetDataFieldString("SELECT STATE FROM ZIPCODES WHERE ZIPCODE='" & Esc(zip) & "' AND IFNULL(STATE,'')<>'' LIMIT 1").Trim()
            End If
            txCity.Text = city
            txState.Text = state
        Catch
        End Try
    End Sub

    Private Sub OnPracticeZipLookupClick(ByVal sender As Object, ByVal e As EventArgs)
        ShowZipLookup(TxPracticeZip, TxPracticeCity, TxPracticeState)
    End Sub

    Private Sub OnFacilityZipLookupClick(ByVal sender As Object, ByVal e As EventArgs)
        ShowZipLookup(TxFacilityZip, TxFacilityCity, TxFacilityState)
    End Sub

    ''' <summary>
    ''' With a five-digit zip only its rows are offered, most recently chosen first; otherwise every
    ''' zip code is listed. No rows means no dialog.
    ''' </summary>
    Private Sub ShowZipLookup(ByVal txZip As TextBox, ByVal txCity As TextBox, ByVal txState As TextBox)
        Try
            Dim zip As String = NormalizeZip(txZip.Text)
            Dim dv As DataView
            If zip.Length = 5 Then
                dv = Main.DM.GetData("SELECT ID, ZIPCODE, CITY, STATE FROM ZIPCODES WHERE ZIPCODE='" & Esc(zip) & "' ORDER BY LRU DESC, CITY")
            Else
                dv = Main.DM.GetData("SELECT ID, ZIPCODE, CITY, STATE FROM ZIPCODES ORDER BY ZIPCODE, CITY")
            End If
            If dv Is Nothing OrElse dv.Count = 0 Then Exit Sub
            ' Stops the grid from offering a new-row line in the lookup.
            dv.AllowNew = False

            Dim browse As New bsDataGrid.bsBrowseInfo()
            browse.AddTextColumn("ZIPCODE", "Zip Code", 70)
            browse.AddTextColumn("CITY", "City", 150, 2000)
            browse.AddTextColumn("STATE", "State", 50)

            Dim idxId As Integer = 0
            Dim lookupWidth As Integer = 420
            Dim lookupHeight As Integer = 500

            Using frm As New FrLookUp("Select Zip Code", dv, browse, idxId, lookupWidth, lookupHeight, 360, 420)
                If frm.ShowDialog(Me) = DialogResult.OK AndAlso frm.SelectedRow IsNot Nothing Then
                    ApplyZipRow(txZip, txCity, txState, frm.SelectedRow)
                End If
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Applies a row picked in the lookup dialog and then marks it as the preferred city for its
    ''' zip.
    ''' </summary>
    Private Sub ApplyZipRow(ByVal txZip As TextBox, ByVal txCity As TextBox, ByVal txState As TextBox, ByVal rwZip As DataRow)
        If rwZip Is Nothing Then Exit Sub
        Dim zipId As Integer = 0
        Dim zipCode As String = rwZip("ZIPCODE").ToString().Trim()
        Try : zipId = CInt(rwZip("ID")) : Catch : End Try

        ' Setting the zip fires TextChanged and its automatic lookup first; City and State set
        ' next then replace that result with the picked row.
        txZip.Text = zipCode
        txCity.Text = rwZip("CITY").ToString().Trim()
        txState.Text = rwZip("STATE").ToString().Trim()

        If zipId > 0 AndAlso zipCode.Length > 0 Then
            ' Clearing LRU on every row of the zip before setting it on the chosen id leaves
            ' exactly one row at 1, which the ORDER BY LRU DESC queries then pick first.
            Main.DM.Execute("UPDATE ZIPCODES SET LRU=0 WHERE ZIPCODE='" & Esc(zipCode) & "'")
            Main.DM.Execute("UPDATE ZIPCODES SET LRU=1 WHERE ID=" & zipId.ToString())
        End If
    End Sub

    ''' <summary>
    ''' Keeps only digits and stops at five, e.g. " 02134-1234" gives "02134" and "ab1c2" gives
    ''' "12"; callers treat anything but five digits as no zip.
    ''' </summary>
    Private Function NormalizeZip(ByVal zipText As String) As String
        Dim zip As String = ""
        Dim value As String = zipText.Trim()
        For Each c As Char In value
            If Char.IsDigit(c) Then zip &= c
            If zip.Length = 5 Then Exit For
        Next
        Return zip
    End Function

    ''' <summary>
    ''' Matches on the trimmed upper-case code, so "ca " finds CODE 'CA'. Blank or unknown codes
    ''' give 0, because CInt of an empty result throws and is caught.
    ''' </summary>
    Private Function GetStateId(ByVal stateCode As String) As Integer
        Dim stateId As Integer = 0
        Dim code As String = stateCode.Trim().ToUpper()
        If code.Length > 0 Then
            Dim idStr As String = Main.DM.GetDataFieldString("SELECT ID FROM STATES WHERE CODE='" & Esc(code) & "' LIMIT 1")
            Try : stateId = CInt(idStr) : Catch : End Try
        End If
        Return stateId
    End Function

    ''' <summary>
    ''' The combo's value is used when positive; otherwise it falls back to the default place of
    ''' service.
    ''' </summary>
    Private Function GetFacilityServPlId() As Integer
        If CmFacilityServPl IsNot Nothing AndAlso CmFacilityServPl.Value > 0 Then Return CmFacilityServPl.Value
        Return GetDefaultServPlId()
    End Function

    ''' <summary>
    ''' Finds the SERVPL row with CODE '11', creating it named "Offices" when missing. Any error
    ''' returns whatever id was reached, 0 if none.
    ''' </summary>
    Private Function GetDefaultServPlId() As Integer
        Dim servPlId As Integer = 0
        Try
            Dim idStr As String = Main.DM.GetDataFieldString("SELECT ID FROM SERVPL WHERE CODE='11' LIMIT 1")
            Try : servPlId = CInt(idStr) : Catch : End Try
            If servPlId > 0 Then Return servPlId

            Dim rwServPl As DataRow = Main.DM.ServPl.GetRowAddById(0)
            If rwServPl Is Nothing Then Return 0
            SetKnownBooleanDefaults(rwServPl)
            rwServPl("CODE") = "11"
            rwServPl("NAME") = "Offices"
            rwServPl("ISHSPDTMND") = False
            ' The return value of SaveRowById is taken as the new row's id.
            servPlId = Main.DM.ServPl.SaveRowById(rwServPl, 0)
        Catch
        End Try

        Return servPlId
    End Function

    ''' <summary>
    ''' Masked phone controls give their Value property rather than the displayed Text; other boxes
    ''' and Nothing fall back to trimmed Text and an empty string.
    ''' </summary>
    Private Function PhoneValue(ByVal tx As TextBox) As String
        If tx Is Nothing Then Return ""
        Dim maskedPhone = TryCast(tx, bsMask.bsMaskedTextBox)
        If maskedPhone IsNot Nothing Then
            Return maskedPhone.Value.Trim()
        End If
        Return tx.Text.Trim()
    End Function

    ''' <summary>
    ''' Removes spaces, upper-cases and truncates to maxLen; an empty or all-space input gives
    ''' "NEW".
    ''' </summary>
    Private Function MakeCode(ByVal codeText As String, ByVal maxLen As Integer) As String
        Dim s As String = codeText.Trim().Replace(" ", "").ToUpper()
        If s.Length = 0 Then s = "NEW"
        If s.Length > maxLen Then s = s.Substring(0, maxLen)
        Return s
    End Function

    ''' <summary>
    ''' Sets to False every listed column that the row's table has and ignores the rest, so one list
    ''' serves the SYSINFO, FACILITY, PHYS, PROCCODE and SERVPL rows. Callers run it on new rows
    ''' before assigning their own values, so explicit settings win.
    ''' </summary>
    Private Sub SetKnownBooleanDefaults(ByVal rw As DataRow)
        If rw Is Nothing OrElse rw.Table Is Nothing Then Return

        Dim boolColumns() As String = {
            "PISEIN", "INSTITUTE", "PROVIDER", "PROVREF", "ROOM", "TAXISSSN",
            "ENSCHEDULE", "ISADJWTIME", "ISCOMPANY", "ISAPI", "ISPRINTADDRESS",
            "INFORMAL", "ISDOLLARS", "ISNOTBILL", "ISTAX", "ISCANCELVS",
            "ISPRN1500", "ISUSENDC", "INACTIVE", "ISANESTHESIA", "ISCREDIT",
            "IS30DAYS", "IS60DAYS", "IS90DAYS", "ISFUTURE", "HIDE1500SC",
            "COMPHEAD", "DETMESS", "ISPAN2", "ISSITES", "ISDIFFCLM",
            "ISDISCHECK", "ISPART", "ISHLPARENT", "ISCOPAYFIX", "ISUPONRCPT",
            "ISPRINTOLDTONEW", "HL7ISADT", "HL7ISSIU", "HL7ISDFT"
        }

        For Each columnName As String In boolColumns
            If rw.Table.Columns.Contains(columnName) Then
                rw(columnName) = False
            End If
        Next
    End Sub

    Private Shared Function Esc(ByVal s As String) As String
        ' Doubles backslashes and single quotes before text is placed inside quoted SQL literals,
        ' e.g. O'Brien becomes O''Brien.
        Return s.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Walks up from the startup folder through each parent, checking its Resources subfolder for
    ''' the logo, and returns an empty string once the root is passed without a match.
    ''' </summary>
    Private Function ResolveLogoPath() As String
        Dim current = Application.StartupPath
        While current <> ""
            Dim candidate = Path.Combine(current, "Resources", "bravazo-logo.png")
            If File.Exists(candidate) Then Return candidate

            Dim parentDir = Directory.GetParent(current)
            If parentDir Is Nothing Then Exit While
            current = parentDir.FullName
        End While
        Return ""
    End Function

#End Region

End Class
