''' <summary>
''' Edits one insurance record held in a DataRow. The record is either new (id 0) or existing, and
''' it is written back only when Save passes validation. Construction runs FormNew. FormNew reloads
''' the lookup combos, fills the controls from the row with a loading flag raised, applies access
''' rules, and then rebuilds the designer layout in code as a header panel, three card sections and
''' replacement Save/Cancel buttons. The fee-rate and anesthesia conversion factor pickers are kept
''' mutually exclusive by the two change handlers and ApplyFeeScheduleAnesthesiaLock. The Options
''' and Anesthesia dialogs write straight into the shared row, so their changes are stored only by
''' SaveData. SaveData also stores the factor assignment under the id the row save returns.
''' </summary>
Public Class FrInsurEdit
    Inherits RalmeVio.bsFormEdit


    ''' <summary>
    ''' Row being edited, loaded by LoadData. The Options and Anesthesia dialogs change it in place,
    ''' and SaveData writes it. It stays Nothing when LoadData gets no row, and the Insur* helpers
    ''' then fall back to defaults.
    ''' </summary>
    Private rwInsur As DataRow
    ''' <summary>
    ''' Id of the record, 0 for a new one. SaveData replaces it with the id returned by SaveRowById,
    ''' so GetInsuranceID reports the saved id after Save.
    ''' </summary>
    Private CurID As Integer
    ''' <summary>
    ''' C_NEW or C_EDIT, set only by the id constructor. The parameterless constructor leaves it at
    ''' its default value.
    ''' </summary>
    Private CurMode As Integer
    ''' <summary>
    ''' Conversion factor id assigned to this insurance. Wherever the selected factor id is tested,
    ''' only values above 0 count as a chosen factor.
    ''' </summary>
    Private IdAnesthesiaConversionFactor As Integer = 0
    ''' <summary>
    ''' Raised while values are pushed into controls from code. It stops the fee-rate and factor
    ''' change handlers from clearing the opposite picker during loading or re-layout.
    ''' </summary>
    Private IsLoadingData As Boolean = False

    'New
    Public Sub New()
        ' CurID stays 0 here and CurMode is not set, unlike the id constructor.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        FormNew()
    End Sub
    'Edit
    Public Sub New(ByVal lcCurId As Integer)
        MyBase.New()

        CurID = lcCurId
        ' An id of 0 means a record is being added; any other id opens an existing record for
        ' editing.
        If lcCurId = 0 Then
            CurMode = C_NEW
        Else
            CurMode = C_EDIT
        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        FormNew()
    End Sub
    ''' <summary>
    ''' The order of steps matters. The lookups and the factor list must be filled before LoadData
    ''' assigns their values. SetControls must follow LoadData because it reads the loaded bill
    ''' type. The styling runs last because the header copies the loaded name, code and type, and
    ''' the new Save button copies BtSave.Enabled as set by SetControls.
    ''' </summary>
    Private Sub FormNew()
        WaitDelete()
        ' The wait cursor is reset to the default in Form_Load.
        Me.Cursor = Cursors.WaitCursor

        HideAnesthesia()

        ' Reloaded before LoadData so that the Value assignments find matching items.
        CmFeeRate.ReloadData()
        cmInsType.ReloadData()
        CmPB33.ReloadData()
        cmStates.ReloadData()
        CmMedicare.ReloadData()
        ' Runs before the factor list is bound and before LoadData reads the insurance's factor
        ' assignment.
        AnesthesiaConversionFactors.EnsureSchema()
        LoadAnesthesiaConversionFactors()


        If CurMode = C_NEW Then
            Me.Text = "Edit New Insurance Data"
        Else
            Me.Text = "Edit Insurance Data"
        End If

        'Load Data
        IsLoadingData = True
        LoadData()
        IsLoadingData = False
        SetControls()
        ApplyInsuranceUiStyle()
    End Sub
    ''' <summary>
    ''' Lays the form out from fixed sizes. With the minimum width of 700, the content width is 700
    ''' - 2*16 = 668. The sections start at y 76, 291 and 555, with heights 207, 256 and 230, so
    ''' currentY ends at 785. The buttons then sit at 797 and the client height becomes 797 + 28 + 8
    ''' = 833.
    ''' </summary>
    Private Sub ApplyInsuranceUiStyle()
        Dim cPageBack As Color = Color.FromArgb(245, 247, 250)
        Dim cTopBack As Color = Color.FromArgb(235, 241, 249)
        Dim cCardHeader As Color = Color.FromArgb(224, 233, 244)
        Dim cHeaderText As Color = Color.FromArgb(0, 67, 134)
        Dim cInputBack As Color = Color.FromArgb(250, 252, 255)

        Me.BackColor = cPageBack
        Me.Font = New Font("Segoe UI", 8.25!, FontStyle.Regular)
        ' A width of at least 700 keeps the fixed control positions inside the 668-pixel sections;
        ' the widest row ends at 348 + 290 = 638.
        If Me.ClientSize.Width < 700 Then Me.ClientSize = New Size(700, Me.ClientSize.Height)

        Dim fw As Integer = Me.ClientSize.Width
        Dim contentMargin As Integer = 16
        Dim contentW As Integer = fw - contentMargin * 2

        Dim topH As Integer = 68
        BuildInsuranceTopArea(cTopBack, cHeaderText, fw, topH)

        Dim currentY As Integer = topH + 8
        StyleInsuranceSection(BsGroupBox1, "INSURANCE INFO", contentMargin, currentY, contentW, 207, cCardHeader, cHeaderText)
        currentY += 215
        StyleInsuranceSection(BsGroupBox2, "ADDRESS & CONTACT", contentMargin, currentY, contentW, 256, cCardHeader, cHeaderText)
        currentY += 264
        StyleInsuranceSection(BsGroupBox3, "BILLING SETTINGS", contentMargin, currentY, contentW, 230, cCardHeader, cHeaderText)
        ' This step adds no gap because the 12-pixel gap before the buttons is added below.
        currentY += 230
        BsGroupBox4.Visible = False

        LayoutInsuranceInfoSection(cInputBack)
        LayoutInsuranceAddressSection(cInputBack)
        LayoutInsuranceBillingSection(cInputBack)

        Dim btnY As Integer = currentY + 12
        BuildInsuranceModernButtons(fw, btnY)
        ' The height is recomputed so the form ends 8 pixels under the 28-pixel buttons; the width
        ' is left as computed.
        Me.ClientSize = New Size(fw, btnY + 28 + 8)
    End Sub

    ''' <summary>
    ''' The panel and its labels are looked up by name before any are created, so calling this again
    ''' reuses them instead of adding duplicates. BtOptions is moved into the panel and centred
    ''' vertically: (68 - 26) / 2 = 21, at x = fw - 104, which is 596 for a width of 700.
    ''' </summary>
    Private Sub BuildInsuranceTopArea(ByVal topBack As Color, ByVal headerText As Color, ByVal fw As Integer, ByVal topH As Integer)
        Dim pnl As Panel = TryCast(Me.Controls("PnlInsuranceTop"), Panel)
        If pnl Is Nothing Then
            pnl = New Panel()
            pnl.Name = "PnlInsuranceTop"
            Me.Controls.Add(pnl)
        End If
        pnl.SetBounds(0, 0, fw, topH)
        pnl.BackColor = topBack
        pnl.BringToFront()

        Dim lbTitle As Label = GetOrCreateInsuranceLabel(pnl, "LbInsuranceTitle")
        lbTitle.SetBounds(16, 10, fw - 120, 22)
        lbTitle.Font = New Font("Segoe UI", 10.0!, FontStyle.Bold)
        lbTitle.ForeColor = Color.FromArgb(15, 59, 112)
        ' The title is copied once from the loaded name; later typing in TxName does not update
        ' it.
        lbTitle.Text = TxName.Text.Trim()

        Dim lbSub As Label = GetOrCreateInsuranceLabel(pnl, "LbInsuranceSubTitle")
        lbSub.SetBounds(16, 33, fw - 120, 18)
        lbSub.Font = New Font("Segoe UI", 7.5!, FontStyle.Regular)
        lbSub.ForeColor = Color.Black
        ' CmInsType and cmInsType are the same control, because Visual Basic names are not
        ' case-sensitive.
        lbSub.Text = "Insurance Code: " & TxCode.Text.Trim() & "  -  Type: " & CmInsType.Text.Trim()

        ' BtOptions is reparented only when it is not already in the panel, which keeps repeated
        ' calls harmless.
        If BtOptions.Parent IsNot pnl Then
            BtOptions.Parent.Controls.Remove(BtOptions)
            pnl.Controls.Add(BtOptions)
        End If
        BtOptions.SetBounds(fw - 16 - 88, CInt(((topH - 26) / 2)), 88, 26)
        BtOptions.Text = "Options"
        BtOptions.Font = New Font("Segoe UI", 8.25!, FontStyle.Regular)
        BtOptions.BackColor = Color.White
        BtOptions.ForeColor = headerText
        BtOptions.TabStop = False
        BtOptions.BringToFront()
    End Sub

    ''' <summary>
    ''' Finds a label by key in the parent's Controls and creates it only if missing. AutoSize is
    ''' turned off so the caller's SetBounds size sticks.
    ''' </summary>
    Private Function GetOrCreateInsuranceLabel(ByVal parent As Control, ByVal name As String) As Label
        Dim lb As Label = TryCast(parent.Controls(name), Label)
        If lb Is Nothing Then
            lb = New Label()
            lb.Name = name
            lb.AutoSize = False
            parent.Controls.Add(lb)
        End If
        Return lb
    End Function

    ''' <summary>
    ''' The group's own caption is cleared and replaced by a header label whose name includes the
    ''' group name, so each group gets exactly one header across repeated calls. The header is inset
    ''' by 1 pixel on each side (width w - 2) to leave the group's edge visible.
    ''' </summary>
    Private Sub StyleInsuranceSection(ByVal grp As Control, ByVal title As String, ByVal x As Integer, ByVal y As Integer, _
                                      ByVal w As Integer, ByVal h As Integer, ByVal headerBack As Color, ByVal headerText As Color)
        grp.SetBounds(x, y, w, h)
        grp.BackColor = Color.White
        grp.Text = ""

        Dim headerName As String = "LbModernHeader_" & grp.Name
        Dim lbHdr As Label = TryCast(grp.Controls(headerName), Label)
        If lbHdr Is Nothing Then
            lbHdr = New Label()
            lbHdr.Name = headerName
            grp.Controls.Add(lbHdr)
        End If
        lbHdr.SetBounds(1, 1, w - 2, 24)
        lbHdr.BackColor = headerBack
        lbHdr.ForeColor = headerText
        lbHdr.Font = New Font("Segoe UI", 8.25!, FontStyle.Bold)
        lbHdr.Padding = New Padding(12, 0, 0, 0)
        lbHdr.TextAlign = ContentAlignment.MiddleLeft
        lbHdr.Text = title
        lbHdr.BringToFront()
    End Sub

    Private Sub StyleInsuranceLabel(ByVal ctl As Control)
        ctl.Font = New Font("Segoe UI", 7.5!, FontStyle.Regular)
        ctl.ForeColor = Color.FromArgb(55, 68, 86)
        ctl.BackColor = Color.Transparent
    End Sub

    Private Sub StyleInsuranceInput(ByVal ctl As Control, ByVal inputBack As Color)
        ctl.Font = New Font("Segoe UI", 8.25!, FontStyle.Bold)
        ctl.BackColor = inputBack
    End Sub

    ''' <summary>
    ''' Coordinates are relative to BsGroupBox1 and start below its 24-pixel header. Each caption
    ''' sits 17 pixels above its input, and the rows are 57 pixels apart (39, 96, 153).
    ''' </summary>
    Private Sub LayoutInsuranceInfoSection(ByVal inputBack As Color)
        Lb2.SetBounds(16, 39, 100, 18)
        TxCode.SetBounds(16, 56, 90, 26)
        Label15.SetBounds(116, 39, 120, 18)
        TxName.SetBounds(116, 56, 500, 26)

        Label1.SetBounds(16, 96, 100, 18)
        cmInsType.SetBounds(16, 113, 260, 26)

        BsLabel1.SetBounds(292, 96, 120, 18)
        TxClmOffice.SetBounds(292, 113, 150, 26)
        LbIdentification.SetBounds(458, 96, 120, 18)
        TxIdentification.SetBounds(458, 113, 160, 26)

        BsLabel2.SetBounds(16, 153, 120, 18)
        TxClearinghouseID.SetBounds(16, 170, 200, 26)
        BsLabel3.SetBounds(232, 153, 120, 18)
        TxPayorIdUB04.SetBounds(232, 170, 200, 26)

        Lb2.Text = "Insurance Code"
        Label15.Text = "Name"
        Label1.Text = "Type"
        BsLabel1.Text = "Claim Office #"
        LbIdentification.Text = "Payor ID 1500"
        BsLabel2.Text = "ERA ID"
        BsLabel3.Text = "UB-04"

        ' Captions and inputs are restyled in bulk so each section keeps the same fonts and
        ' colours.
        For Each ctl As Control In New Control() {Lb2, Label15, Label1, BsLabel1, LbIdentification, BsLabel2, BsLabel3}
            StyleInsuranceLabel(ctl)
        Next
        For Each ctl As Control In New Control() {TxCode, TxName, cmInsType, TxClmOffice, TxIdentification, TxClearinghouseID, TxPayorIdUB04}
            StyleInsuranceInput(ctl, inputBack)
        Next
    End Sub

    ''' <summary>
    ''' Rows here are 52 pixels apart (39, 91, 143, 195). The left column holds the address fields
    ''' and the right column holds the contact fields. TxCountry shares the zip row at x 138 without
    ''' a caption of its own.
    ''' </summary>
    Private Sub LayoutInsuranceAddressSection(ByVal inputBack As Color)
        Label3.SetBounds(16, 39, 120, 18)
        TxAddress.SetBounds(16, 56, 236, 26)
        Label9.SetBounds(280, 39, 120, 18)
        TxContact.SetBounds(280, 56, 236, 26)

        Label4.SetBounds(16, 91, 120, 18)
        TxAddress2.SetBounds(16, 108, 236, 26)
        Label7.SetBounds(280, 91, 120, 18)
        TxPhone.SetBounds(280, 108, 236, 26)

        Label6.SetBounds(16, 143, 120, 18)
        TxCity.SetBounds(16, 160, 166, 26)
        Label5.SetBounds(190, 143, 70, 18)
        cmStates.SetBounds(190, 160, 62, 26)
        Label8.SetBounds(280, 143, 120, 18)
        TxFax.SetBounds(280, 160, 236, 26)

        Label2.SetBounds(16, 195, 120, 18)
        TxZip.SetBounds(16, 212, 114, 26)
        Label10.SetBounds(280, 195, 120, 18)
        TxPhone2.SetBounds(280, 212, 236, 26)
        TxCountry.SetBounds(138, 212, 114, 26)

        Label3.Text = "Address Line 1"
        Label4.Text = "Address Line 2"
        Label6.Text = "City"
        Label5.Text = "State"
        Label2.Text = "Zip"
        Label9.Text = "Contact Name"
        Label7.Text = "Phone"
        Label8.Text = "Fax"
        Label10.Text = "Cell"

        For Each ctl As Control In New Control() {Label3, Label4, Label6, Label5, Label2, Label9, Label7, Label8, Label10}
            StyleInsuranceLabel(ctl)
        Next
        For Each ctl As Control In New Control() {TxAddress, TxAddress2, TxCity, cmStates, TxZip, TxCountry, TxContact, TxPhone, TxFax, TxPhone2}
            StyleInsuranceInput(ctl, inputBack)
        Next
    End Sub

    ''' <summary>
    ''' Moves the fee-rate caption and combo into BsGroupBox3 and lays out the billing fields. The
    ''' current fee rate and factor id are captured first. The loading flag is raised while they are
    ''' written back after the move, so the change handlers do not clear one picker because the
    ''' other has a value. The flag's previous state is restored rather than forced to False.
    ''' </summary>
    Private Sub LayoutInsuranceBillingSection(ByVal inputBack As Color)
        Dim feeRateValue As Integer = CmFeeRate.Value
        Dim anesthesiaFactorId As Integer = GetSelectedAnesthesiaConversionFactorId()
        Dim wasLoadingData As Boolean = IsLoadingData
        IsLoadingData = True
        If LbFeeRate.Parent IsNot BsGroupBox3 Then
            LbFeeRate.Parent.Controls.Remove(LbFeeRate)
            BsGroupBox3.Controls.Add(LbFeeRate)
        End If
        If CmFeeRate.Parent IsNot BsGroupBox3 Then
            CmFeeRate.Parent.Controls.Remove(CmFeeRate)
            BsGroupBox3.Controls.Add(CmFeeRate)
        End If
        CmFeeRate.Value = feeRateValue
        CmAnesthesiaConversionFactor.SelectedValue = anesthesiaFactorId
        IsLoadingData = wasLoadingData

        LbFeeRate.SetBounds(16, 35, 180, 18)
        CmFeeRate.SetBounds(16, 56, 300, 26)
        LbAnesthesiaConversionFactor.SetBounds(348, 35, 240, 18)
        CmAnesthesiaConversionFactor.SetBounds(348, 56, 290, 26)
        ' The drop-down list opens wider than the 290-pixel box so long factor descriptions stay
        ' readable.
        CmAnesthesiaConversionFactor.DropDownWidth = 620
        Label12.SetBounds(16, 105, 120, 18)
        CmBillType.SetBounds(16, 126, 300, 26)
        LbMedicare.SetBounds(348, 105, 160, 18)
        CmMedicare.SetBounds(348, 126, 290, 26)
        Label13.SetBounds(16, 175, 120, 18)
        CmAssignment.SetBounds(16, 196, 120, 26)
        LbIDType.SetBounds(152, 175, 120, 18)
        CmPB33.SetBounds(152, 196, 164, 26)

        ' The combo takes the place of the text box and setup button for the conversion factor, so
        ' both are hidden.
        TxAnesthesiaConversionFactor.Visible = False
        BtAnesthesiaConversionFactor.Visible = False
        ChMedical.SetBounds(348, 174, 160, 22)
        ChIsMedicareCrossover.SetBounds(348, 200, 220, 22)

        Label12.Text = "Type of Billing"
        ' This overwrites the caption LoadData set from C_MEDICARE, because the styling runs after
        ' LoadData.
        LbMedicare.Text = "Clearinghouse"
        Label13.Text = "Accept Assignment"
        LbIDType.Text = "ID Type"
        LbAnesthesiaConversionFactor.Text = "Anesthesia Conversion Factor"

        For Each ctl As Control In New Control() {LbFeeRate, LbAnesthesiaConversionFactor, Label12, LbMedicare, Label13, LbIDType}
            StyleInsuranceLabel(ctl)
        Next
        For Each ctl As Control In New Control() {CmFeeRate, CmAnesthesiaConversionFactor, CmBillType, CmMedicare, CmAssignment, CmPB33}
            StyleInsuranceInput(ctl, inputBack)
        Next
        ' Re-applied because the values were just restored and the lock depends on them.
        ApplyFeeScheduleAnesthesiaLock()
    End Sub

    ''' <summary>
    ''' BtSave and BtCancel are hidden and replaced by buttons that are found or created by name and
    ''' wired to the same click handlers. For a width of 700, Cancel sits at 700 - 16 - 64 = 620 and
    ''' Save at 620 - 6 - 75 = 539. Save copies BtSave.Enabled once, so access rules set later are
    ''' not mirrored.
    ''' </summary>
    Private Sub BuildInsuranceModernButtons(ByVal fw As Integer, ByVal btnY As Integer)
        BtSave.Visible = False
        BtCancel.Visible = False
        Dim cancelW As Integer = 64
        Dim saveW As Integer = 75
        Dim gap As Integer = 6

        Dim btnSave As Button = TryCast(Me.Controls("BtModernSave"), Button)
        If btnSave Is Nothing Then
            btnSave = New Button()
            btnSave.Name = "BtModernSave"
            AddHandler btnSave.Click, AddressOf BtSave_Click
            Me.Controls.Add(btnSave)
        End If
        btnSave.SetBounds(fw - 16 - cancelW - gap - saveW, btnY, saveW, 28)
        btnSave.Text = "Save"
        btnSave.Font = New Font("Segoe UI", 8.25!, FontStyle.Bold)
        btnSave.BackColor = Color.FromArgb(22, 83, 154)
        btnSave.ForeColor = Color.White
        btnSave.UseVisualStyleBackColor = False
        btnSave.Enabled = BtSave.Enabled
        btnSave.TabIndex = 10
        btnSave.BringToFront()

        Dim btnCancel As Button = TryCast(Me.Controls("BtModernCancel"), Button)
        If btnCancel Is Nothing Then
            btnCancel = New Button()
            btnCancel.Name = "BtModernCancel"
            AddHandler btnCancel.Click, AddressOf BtClose_Click
            Me.Controls.Add(btnCancel)
        End If
        btnCancel.SetBounds(fw - 16 - cancelW, btnY, cancelW, 28)
        btnCancel.Text = "Cancel"
        btnCancel.Font = New Font("Segoe UI", 8.25!, FontStyle.Regular)
        btnCancel.BackColor = Color.White
        btnCancel.ForeColor = Color.Black
        btnCancel.UseVisualStyleBackColor = False
        btnCancel.TabIndex = 11
        btnCancel.BringToFront()
    End Sub

    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.Default

        ' New records start at the code field; existing ones start at the fee rate, since the code
        ' is already set.
        If CurMode = C_NEW Then
            TxCode.Focus()
        Else
            CmFeeRate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The Medicare combo is enabled only when the bill type reads ELECTRONIC, ignoring case and
    ''' spaces. The fee-rate combo and its caption are hidden when LC_AnesthesiaMinutes is off. The
    ''' fee/factor lock is applied before the ENSETUP check so that, without that right, the fields
    ''' below are disabled regardless of the lock.
    ''' </summary>
    Private Sub SetControls()
        If CmBillType.Text.Trim.ToUpper = "ELECTRONIC" Then
            CmMedicare.Enabled = True
        Else
            CmMedicare.Enabled = False
        End If
        If Not LC_AnesthesiaMinutes Then
            CmFeeRate.Visible = False
            LbFeeRate.Visible = False
        End If
        ApplyFeeScheduleAnesthesiaLock()

        ' Security
        If Not SC.GetRight("ENSETUP").CanAccess Then
            BtSave.Enabled = False
            TxCode.Enabled = False
            TxName.Enabled = False
            TxAddress.Enabled = False
            TxCity.Enabled = False
            TxZip.Enabled = False
            TxPhone.Enabled = False
            TxFax.Enabled = False
            TxPhone2.Enabled = False
            cmStates.Enabled = False
            TxAddress2.Enabled = False
            CmFeeRate.Enabled = False
            TxIdentification.Enabled = False
            CmPB33.Enabled = False
            BtOptions.Enabled = False
            BtAnesthesia.Enabled = False
            BtAnesthesiaConversionFactor.Enabled = False
            CmAnesthesiaConversionFactor.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Validation runs in order: a non-empty code, then a Medicare value above C_ID_EMPTY for
    ''' electronic billing, then the uniqueness check in CheckData. The first two only move focus
    ''' without a message. The dialog returns OK and closes only after SaveData has run.
    ''' </summary>
    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' Check mandatory fields
        If Trim(TxCode.Text) = "" Then
            TxCode.Focus()
            Exit Sub
        End If
        ' Check mandatory fields
        If CmBillType.Text.Trim.ToUpper = "ELECTRONIC" AndAlso CmMedicare.Value <= C_ID_EMPTY Then
            CmMedicare.Focus()
            Exit Sub
        End If

        If CheckData() Then
            ' Save Data
            SaveData()
            RF.RefreshData(RF.C_Insur, 1)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies three anesthesia flags into the dialog and writes them back to the row only on OK.
    ''' They are stored when SaveData runs, so Cancel on this form discards them.
    ''' </summary>
    Private Sub BtAnesthesia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnesthesia.Click
        Dim fr As New FrAnesthesiaSelect
        fr.ChAnestCalc.Checked = rwInsur("CALCANESM")
        fr.ChAnest1500.Checked = rwInsur("ANES1500")
        fr.ChUnitsCalc.Checked = rwInsur("CALCUNITS")
        fr.ShowDialog()
        If fr.DialogResult = DialogResult.OK Then
            rwInsur("CALCANESM") = fr.ChAnestCalc.Checked
            rwInsur("ANES1500") = fr.ChAnest1500.Checked
            rwInsur("CALCUNITS") = fr.ChUnitsCalc.Checked
        End If

    End Sub
    ''' <summary>
    ''' On OK, stores the chosen factor id in the field and refreshes the hidden factor text box.
    ''' The dialog is disposed by the Using block whatever the result.
    ''' </summary>
    Private Sub BtAnesthesiaConversionFactor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAnesthesiaConversionFactor.Click
        Using fr As New FrAnesthesiaConversionFactorSetup(IdAnesthesiaConversionFactor)
            fr.ShowDialog(Me)
            If fr.DialogResult = DialogResult.OK Then
                IdAnesthesiaConversionFactor = fr.SelectedConversionFactorId
                SetAnesthesiaConversionFactorText()
            End If
        End Using

    End Sub
    ''' <summary>
    ''' Copies the print and claim options from the row into the dialog, then copies them back only
    ''' on OK; the row is saved later by SaveData. Most columns are read directly. A few are guarded
    ''' with Columns.Contains or IsDBNull so that a missing column or a null value shows as
    ''' unchecked instead of throwing. Those same columns are written back only when they exist.
    ''' </summary>
    Private Sub BtOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOptions.Click
        Dim fr As New FrInsuranceOptions
        fr.CmModifier1.Value = rwInsur("IDMODIF")
        fr.CmUBRev1.Value = rwInsur("IDUBREV")
        fr.ChOnly1Pt.Checked = rwInsur("ISONLY1PT")
        fr.ChIsBlank31.Checked = rwInsur("ISBLANK31")
        fr.ChIsPaym1500.Checked = rwInsur("ISPAYM1500")
        fr.ChIsNot24J.Checked = rwInsur("ISNOT24J")
        fr.ChYearFormat.Checked = rwInsur("YRFMT4DGT")
        fr.Ch11Blank.Checked = rwInsur("IS11BLANK")
        fr.Ch11BrancesBlank.Checked = rwInsur("ABCD11BLNK")
        fr.ChPrintTaxID.Checked = rwInsur("PRNTTAXID")
        fr.ChIsPrintSec.Checked = rwInsur("ISPRNTSEC")
        fr.ChTaxonomy.Checked = rwInsur("ISNOTTAXN")
        fr.ChRefID23.Checked = rwInsur("REFIDBOX23")
        fr.ChStartClaimIdWith.Checked = rwInsur("ISUSECHAR")
        fr.TxStartClaimIdWith.Text = rwInsur("STARTCHAR")
        fr.ChPrintNDC24d.Checked = rwInsur("ISPRINTNDC")
        fr.ChPrintTaxonomy.Checked = rwInsur("ISPRNTTAXO")
        fr.ChPutRendProvInSrvLine.Checked = rwInsur("RENDINSRV")
        fr.ChIsRemoveSlash.Checked = rwInsur("ISREMSLASH")
        fr.ChIsNOTIncludeSBR.Checked = rwInsur("ISNOTSBR")
        fr.ChIsSecAddress.Checked = rwInsur("ISSECADDR")
        fr.ChIsTopNameAddressBlank.Checked = rwInsur("ISTOPBLANK")
        fr.ChIsPrintPrimaryInBox11.Checked = rwInsur("ISIDBOX11")
        fr.ChIsPrintPatientInBox32.Checked = rwInsur("ISPATBOX32")
        fr.ChIsBox26.Checked = rwInsur("ISBOX26")
        fr.TxBox26.Text = rwInsur("BOX26").ToString.Trim
        fr.ChIsSV1POS.Checked = rwInsur("ISSV1POS")
        fr.ChDontPrintFacility.Checked = rwInsur("ISNOTPRFAC")
        fr.ChDontPrintRendProv.Checked = rwInsur("ISNOTPRINTRENDPROV")
        fr.ChIsNotPrintInsuredInfo.Checked = rwInsur("ISNOTPRINTINSURED")
        fr.ChIsNotPrintInsuredAddress.Checked = rwInsur("ISNOTPRINTINSUREDADD")
        fr.CmAdmCodes.Value = rwInsur("IDADMSOURCE")
        fr.CmAdmissionHR.Value = rwInsur("IDADMHR")
        fr.CmAdmissionTypes.Value = rwInsur("IDADMTYPE")
        fr.CmUBCodesQualifierA.Value = rwInsur("IDUBCODEQA")
        fr.CmUBCodesQualifierB.Value = rwInsur("IDUBCODEQB")
        fr.CmUBCodesQualifierC.Value = rwInsur("IDUBCODEQC")
        fr.CmUBCodesQualifierD.Value = rwInsur("IDUBCODEQD")
        fr.TxUBCodesQualifierA1.Text = rwInsur("UBCODEQA1").ToString.Trim
        fr.TxUBCodesQualifierB1.Text = rwInsur("UBCODEQB1").ToString.Trim
        fr.TxUBCodesQualifierC1.Text = rwInsur("UBCODEQC1").ToString.Trim
        fr.TxUBCodesQualifierD1.Text = rwInsur("UBCODEQD1").ToString.Trim
        fr.ChPrintUserNameInBox31.Checked = rwInsur("ISPRINTUSERINBOX31")
        fr.ChPrintInsurBox80.Checked = rwInsur("ISPRINTINSURBOX80")
        fr.ChPrintInsurBox38.Checked = rwInsur("ISPRINTINSURBOX38")
        fr.ChPrintCoInsur.Checked = rwInsur("ISPRINTCOINSUR")
        fr.ChIsNotPrint33bQual.Checked = rwInsur("ISNOTPRINT33BQUAL")
        fr.ChIsNOTPrintProviderBox31.Checked = rwInsur("ISNOTPRINTPROVBOX31")
        fr.ChUseInsurIDTypeForSBR09.Checked = rwInsur("ISUSEINSURIDSBR09")
        fr.ChPrintTaxonomyIn24J.Checked = rwInsur("PRINTTAXONOMYIN24J")
        ' A null value shows as unchecked.
        fr.ChDontPrintDecimalPointInDx.Checked = Not IsDBNull(rwInsur("ISNOTPRINTDXDECIMAL")) AndAlso rwInsur("ISNOTPRINTDXDECIMAL")
        fr.ChPrintPayorIdBox51.Checked = rwInsur("ISPRINTPAYORIDBOX51")
        fr.ChPrintTaxonomy33B.Checked = rwInsur("ISPRINTTAXONOMY33B")
        ' The box is unchecked when the column is absent or null; otherwise it shows the stored
        ' value.
        fr.ChPrintTaxonomy32B.Checked = rwInsur.Table.Columns.Contains("ISPRINTTAXONOMY32B") AndAlso Not IsDBNull(rwInsur("ISPRINTTAXONOMY32B")) AndAlso rwInsur("ISPRINTTAXONOMY32B")
        fr.ChIsPrintSSN.Checked = rwInsur("ISPRINTSSN")
        fr.ChPrintPatientNameIn8B.Checked = rwInsur("ISPRINTUBPATNAME8B")
        ' Only the column's existence is checked here, not a null value.
        fr.ChPrintYinBOX27.Checked = rwInsur.Table.Columns.Contains("ISPRINTYINBOX27") AndAlso rwInsur("ISPRINTYINBOX27")
        fr.ChIncludeStateEmployment.Checked = rwInsur.Table.Columns.Contains("INCLUDESTATEEMPLOY") AndAlso rwInsur("INCLUDESTATEEMPLOY")
        ' These are the same three flags that BtAnesthesia_Click edits.
        fr.ChAnestCalc.Checked = rwInsur("CALCANESM")
        fr.ChAnest1500.Checked = rwInsur("ANES1500")
        fr.ChUnitsCalc.Checked = rwInsur("CALCUNITS")
        fr.ShowDialog()
        If fr.DialogResult = DialogResult.OK Then
            rwInsur("IDMODIF") = fr.CmModifier1.Value
            rwInsur("IDMODIF2") = fr.CmModifier1.Value
            rwInsur("IDUBREV") = fr.CmUBRev1.Value
            rwInsur("ISONLY1PT") = fr.ChOnly1Pt.Checked
            rwInsur("ISBLANK31") = fr.ChIsBlank31.Checked
            rwInsur("ISPAYM1500") = fr.ChIsPaym1500.Checked
            rwInsur("ISNOT24J") = fr.ChIsNot24J.Checked
            rwInsur("YRFMT4DGT") = fr.ChYearFormat.Checked
            rwInsur("IS11BLANK") = fr.Ch11Blank.Checked
            rwInsur("ABCD11BLNK") = fr.Ch11BrancesBlank.Checked
            rwInsur("PRNTTAXID") = fr.ChPrintTaxID.Checked
            rwInsur("ISPRNTSEC") = fr.ChIsPrintSec.Checked
            rwInsur("ISNOTTAXN") = fr.ChTaxonomy.Checked
            rwInsur("REFIDBOX23") = fr.ChRefID23.Checked
            rwInsur("ISUSECHAR") = fr.ChStartClaimIdWith.Checked
            ' The start characters are trimmed on save, matching how they are shown.
            rwInsur("STARTCHAR") = fr.TxStartClaimIdWith.Text.Trim
            rwInsur("ISPRINTNDC") = fr.ChPrintNDC24d.Checked
            rwInsur("ISPRNTTAXO") = fr.ChPrintTaxonomy.Checked
            rwInsur("RENDINSRV") = fr.ChPutRendProvInSrvLine.Checked
            rwInsur("ISREMSLASH") = fr.ChIsRemoveSlash.Checked
            rwInsur("ISNOTSBR") = fr.ChIsNOTIncludeSBR.Checked
            rwInsur("ISSECADDR") = fr.ChIsSecAddress.Checked
            rwInsur("ISTOPBLANK") = fr.ChIsTopNameAddressBlank.Checked
            rwInsur("ISIDBOX11") = fr.ChIsPrintPrimaryInBox11.Checked
            rwInsur("ISPATBOX32") = fr.ChIsPrintPatientInBox32.Checked
            rwInsur("ISBOX26") = fr.ChIsBox26.Checked
            rwInsur("BOX26") = fr.TxBox26.Text.Trim
            rwInsur("ISSV1POS") = fr.ChIsSV1POS.Checked
            rwInsur("ISNOTPRFAC") = fr.ChDontPrintFacility.Checked
            rwInsur("ISNOTPRINTRENDPROV") = fr.ChDontPrintRendProv.Checked
            rwInsur("ISNOTPRINTINSURED") = fr.ChIsNotPrintInsuredInfo.Checked
            rwInsur("ISNOTPRINTINSUREDADD") = fr.ChIsNotPrintInsuredAddress.Checked
            rwInsur("ISNOTPRINTDXDECIMAL") = fr.ChDontPrintDecimalPointInDx.Checked
            ' Written only when the table has the column, mirroring the guarded read above.
            If rwInsur.Table.Columns.Contains("ISPRINTTAXONOMY32B") Then rwInsur("ISPRINTTAXONOMY32B") = fr.ChPrintTaxonomy32B.Checked
            rwInsur("IDADMSOURCE") = fr.CmAdmCodes.Value
            rwInsur("IDADMHR") = fr.CmAdmissionHR.Value
            rwInsur("IDADMTYPE") = fr.CmAdmissionTypes.Value
            rwInsur("IDUBCODEQA") = fr.CmUBCodesQualifierA.Value
            rwInsur("IDUBCODEQB") = fr.CmUBCodesQualifierB.Value
            rwInsur("IDUBCODEQC") = fr.CmUBCodesQualifierC.Value
            rwInsur("IDUBCODEQD") = fr.CmUBCodesQualifierD.Value
            rwInsur("UBCODEQA1") = fr.TxUBCodesQualifierA1.Text
            rwInsur("UBCODEQB1") = fr.TxUBCodesQualifierB1.Text
            rwInsur("UBCODEQC1") = fr.TxUBCodesQualifierC1.Text
            rwInsur("UBCODEQD1") = fr.TxUBCodesQualifierD1.Text
            rwInsur("ISPRINTUSERINBOX31") = fr.ChPrintUserNameInBox31.Checked
            rwInsur("ISPRINTINSURBOX80") = fr.ChPrintInsurBox80.Checked
            rwInsur("ISPRINTINSURBOX38") = fr.ChPrintInsurBox38.Checked
            rwInsur("ISPRINTCOINSUR") = fr.ChPrintCoInsur.Checked
            rwInsur("ISNOTPRINT33BQUAL") = fr.ChIsNotPrint33bQual.Checked
            rwInsur("ISNOTPRINTPROVBOX31") = fr.ChIsNOTPrintProviderBox31.Checked
            rwInsur("ISUSEINSURIDSBR09") = fr.ChUseInsurIDTypeForSBR09.Checked
            rwInsur("PRINTTAXONOMYIN24J") = fr.ChPrintTaxonomyIn24J.Checked
            rwInsur("ISPRINTPAYORIDBOX51") = fr.ChPrintPayorIdBox51.Checked
            rwInsur("ISPRINTTAXONOMY33B") = fr.ChPrintTaxonomy33B.Checked
            rwInsur("ISPRINTSSN") = fr.ChIsPrintSSN.Checked
            rwInsur("ISPRINTUBPATNAME8B") = fr.ChPrintPatientNameIn8B.Checked
            If rwInsur.Table.Columns.Contains("ISPRINTYINBOX27") Then rwInsur("ISPRINTYINBOX27") = fr.ChPrintYinBOX27.Checked
            If rwInsur.Table.Columns.Contains("INCLUDESTATEEMPLOY") Then rwInsur("INCLUDESTATEEMPLOY") = fr.ChIncludeStateEmployment.Checked
            rwInsur("CALCANESM") = fr.ChAnestCalc.Checked
            rwInsur("ANES1500") = fr.ChAnest1500.Checked
            rwInsur("CALCUNITS") = fr.ChUnitsCalc.Checked
        End If
        fr.Dispose()
    End Sub
    ''' <summary>
    ''' Looks the entered zip up and fills the city and state text from the matching row. When
    ''' nothing matches, both fields keep what the user typed.
    ''' </summary>
    Private Sub TxZip_ValueChanged(ByRef data As bsLookUpControl.bsLookUpResultData) Handles TxZip.ValueChanged
        Dim dr As DataRow
        dr = DM.ZipCodes.GetRowById2(data.Value)
        If Not dr Is Nothing Then
            TxCity.Text = CStr(dr("CITY")).Trim
            cmStates.Text = CStr(dr("STATE")).Trim
        End If
    End Sub

    ''' <summary>
    ''' Paper billing clears the Medicare selection. Any other type restores the stored IDMEDICARE
    ''' from the row rather than an earlier unsaved choice, then moves focus there. SetControls
    ''' re-evaluates whether the combo is enabled. LoadData also raises this event when it sets the
    ''' bill type.
    ''' </summary>
    Private Sub CmBillType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmBillType.SelectedIndexChanged
        If CmBillType.Text.Trim.ToUpper = "PAPER" Then
            CmMedicare.Value = C_ID_EMPTY
            SetControls()
        Else
            CmMedicare.Value = rwInsur("IDMEDICARE")
            SetControls()
            CmMedicare.Focus()
            CmMedicare.Select()
        End If
    End Sub

    ''' <summary>
    ''' When the user picks a positive fee rate while a factor is selected, the factor is reset to
    ''' 0. The lock then decides which picker stays enabled. For example, with factor 5 chosen,
    ''' selecting fee rate 3 clears the factor and leaves only the fee rate enabled.
    ''' </summary>
    Private Sub CmFeeRate_ValueChanged() Handles CmFeeRate.ValueChanged
        If Not IsLoadingData AndAlso CmFeeRate.Value > 0 AndAlso GetSelectedAnesthesiaConversionFactorId() > 0 Then
            CmAnesthesiaConversionFactor.SelectedValue = 0
        End If
        ApplyFeeScheduleAnesthesiaLock()
    End Sub

    ''' <summary>
    ''' Mirror of the fee-rate handler: picking a positive factor id sets the fee rate to 0.
    ''' </summary>
    Private Sub CmAnesthesiaConversionFactor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmAnesthesiaConversionFactor.SelectedIndexChanged
        If Not IsLoadingData AndAlso GetSelectedAnesthesiaConversionFactorId() > 0 AndAlso CmFeeRate.Value > 0 Then
            CmFeeRate.Value = 0
        End If
        ApplyFeeScheduleAnesthesiaLock()
    End Sub

    ''' <summary>
    ''' After a successful Save this is the id returned by SaveRowById, so callers can find a newly
    ''' added record.
    ''' </summary>
    Public Function GetInsuranceID() As Integer
        GetInsuranceID = CurID
    End Function
    ''' <summary>
    ''' Fills every control from the row returned for CurID. If no row comes back, the form keeps
    ''' its empty controls. New records get defaults: the first type and PB33 item whose second
    ''' column reads COMMERCIAL, the first bill type (Paper) and a blank assignment.
    ''' </summary>
    Private Sub LoadData()
        rwInsur = DM.Insur.GetRowAddById(CurID)
        If rwInsur Is Nothing Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        If CurMode = C_NEW Then
            ' Preset before CmPB33 reads it, so a value exists even if no COMMERCIAL entry is
            ' found further down.
            rwInsur("PB33") = 2
        End If
        Main.FillTxText(TxCode, InsurString("CODE"))
        CmFeeRate.Value = InsurInt("FEERATE")
        Main.FillTxText(TxName, InsurString("NAME"))
        CmInsType.Value = InsurInt("IDINSTYPE")
        Main.FillTxText(TxAddress, InsurString("ADDRESS"))
        Main.FillTxText(TxAddress2, InsurString("ADDRESS2"))
        Main.FillTxText(TxCity, InsurString("CITY"))
        Main.FillTxText(TxCountry, InsurString("COUNTRY"))
        Main.FillTxText(TxContact, InsurString("RFACONTACT"))

        cmStates.Value = InsurInt("IDSTATE")
        TxZip.Text = InsurString("ZIP")
        TxZip.TextExt = InsurString("ZIPEXT")
        TxPhone.Value = InsurString("PHONE")
        TxFax.Value = InsurString("FAX")
        TxPhone2.Value = InsurString("CONTACT")
        ' The items are rebuilt on each load: index 0 is Paper and index 1 is Electronic. A stored
        ' value that matches neither simply becomes the text.
        CmBillType.Items.Clear()
        CmBillType.Items.Add("Paper")
        CmBillType.Items.Add("Electronic")
        CmBillType.Text = InsurString("BILLTYPE").Trim
        ' For paper billing the Medicare choice is shown as -1 whatever the row holds.
        If CmBillType.Text.Trim.ToUpper = "PAPER" Then
            CmMedicare.Value = -1
        Else
            CmMedicare.Value = InsurInt("IDMEDICARE")
        End If
        CmAssignment.Items.Clear()
        ' The empty first entry lets the assignment stay unset; new records select it.
        CmAssignment.Items.Add("")
        CmAssignment.Items.Add("Y")
        CmAssignment.Items.Add("N")
        CmAssignment.Text = InsurString("ASSIGNMENT")
        Main.FillTxText(TxIdentification, InsurString("IDENTIF"))
        Main.FillTxText(TxPayorIdUB04, InsurString("PAYORIDUB04"))
        Main.FillTxText(TxClearinghouseID, InsurString("CHOUSEID"))
        CmPB33.Value = InsurInt("PB33")
        Main.FillTxText(TxClmOffice, InsurString("CLMOFFICE"))
        ChMedical.Checked = InsurBool("ISMEDICAL")
        ChIsMedicareCrossover.Checked = InsurBool("ISMCCROSSOVER")
        ' The factor assignment is kept apart from the insurance row and looked up by the record
        ' id.
        IdAnesthesiaConversionFactor = AnesthesiaConversionFactors.GetInsuranceAssignment(CurID)
        SetAnesthesiaConversionFactorValue()
        If CurMode = C_NEW Then
            For i As Integer = 0 To CmInsType.Items.Count - 1
                ' Matching ignores case and surrounding spaces; the first match wins.
                If CType(CmInsType.ItemsCol2(i), String).Trim.ToUpper = "COMMERCIAL" Then
                    CmInsType.Value = CmInsType.ItemsCol1(i)
                    Exit For
                End If
            Next
            ' Selecting Paper raises CmBillType_SelectedIndexChanged, which clears the Medicare
            ' value.
            CmBillType.SelectedIndex = 0
            CmAssignment.SelectedIndex = 0
            For i As Integer = 0 To CmPB33.Items.Count - 1
                If CType(CmPB33.ItemsCol2(i), String).Trim.ToUpper = "COMMERCIAL" Then
                    CmPB33.Value = CmPB33.ItemsCol1(i)
                    Exit For
                End If
            Next

        End If
        ' Medicare
        LbMedicare.Text = C_MEDICARE.Trim & ":"
    End Sub

    ''' <summary>
    ''' The InsurString, InsurInt and InsurBool helpers return "", 0 or False when the row is
    ''' missing or the field is null. Any other value goes through CType, which throws if it cannot
    ''' be converted.
    ''' </summary>
    Private Function InsurString(ByVal fieldName As String) As String
        If rwInsur Is Nothing OrElse TypeOf rwInsur(fieldName) Is DBNull Then
            Return ""
        End If
        Return CType(rwInsur(fieldName), String)
    End Function

    Private Function InsurInt(ByVal fieldName As String) As Integer
        If rwInsur Is Nothing OrElse TypeOf rwInsur(fieldName) Is DBNull Then
            Return 0
        End If
        Return CType(rwInsur(fieldName), Integer)
    End Function

    Private Function InsurBool(ByVal fieldName As String) As Boolean
        If rwInsur Is Nothing OrElse TypeOf rwInsur(fieldName) Is DBNull Then
            Return False
        End If
        Return CType(rwInsur(fieldName), Boolean)
    End Function

    ''' <summary>
    ''' Copies the controls into the row, saves it, then stores the factor currently selected in the
    ''' combo against the id the save returned. For a new record that id replaces CurID before the
    ''' assignment is written.
    ''' </summary>
    Private Sub SaveData()
        rwInsur("CODE") = TxCode.Text.Trim
        rwInsur("FEERATE") = CmFeeRate.Value
        rwInsur("NAME") = TxName.Text.Trim
        rwInsur("IDINSTYPE") = CmInsType.Value
        rwInsur("ADDRESS") = TxAddress.Text.Trim
        rwInsur("ADDRESS2") = TxAddress2.Text.Trim
        rwInsur("CITY") = TxCity.Text.Trim
        rwInsur("IDSTATE") = cmStates.Value
        rwInsur("ZIP") = TxZip.Text.Trim
        rwInsur("ZIPEXT") = TxZip.TextExt
        rwInsur("PHONE") = TxPhone.Value
        rwInsur("FAX") = TxFax.Text.Trim
        rwInsur("CONTACT") = TxPhone2.Text
        rwInsur("BILLTYPE") = CmBillType.Text.Trim
        rwInsur("ASSIGNMENT") = CmAssignment.Text.Trim
        rwInsur("IDENTIF") = TxIdentification.Text.Trim
        rwInsur("PAYORIDUB04") = TxPayorIdUB04.Text.Trim
        rwInsur("CHOUSEID") = TxClearinghouseID.Text.Trim
        rwInsur("PB33") = CmPB33.Value
        rwInsur("IDMEDICARE") = CmMedicare.Value
        rwInsur("CLMOFFICE") = TxClmOffice.Text.Trim
        rwInsur("COUNTRY") = TxCountry.Text.Trim
        rwInsur("ISMEDICAL") = ChMedical.Checked
        rwInsur("RFACONTACT") = TxContact.Text.Trim
        rwInsur("ISMCCROSSOVER") = ChIsMedicareCrossover.Checked

        CurID = DM.Insur.SaveRowById(rwInsur, CurID)
        IdAnesthesiaConversionFactor = GetSelectedAnesthesiaConversionFactorId()
        AnesthesiaConversionFactors.SetInsuranceAssignment(CurID, IdAnesthesiaConversionFactor)
    End Sub
    ''' <summary>
    ''' The code must be unique only when adding a record, so an existing record can be saved under
    ''' its current code. A duplicate shows a message, focuses the code field and returns False.
    ''' </summary>
    Private Function CheckData() As Boolean
        ' Check Not Unique
        If (CurMode = C_NEW) AndAlso DM.Insur.ValueIsNotUnique("CODE", Trim(TxCode.Text), 0) Then
            MsgBox("Code " & Trim(TxCode.Text) & " already exist, please enter another", CStl(MsgBoxStyle.Exclamation), "Save New Insur")
            TxCode.Focus()
            CheckData = False
            Exit Function
        End If
        ' OK
        CheckData = True
    End Function

    ''' <summary>
    ''' The display and value members are set before the data source so the combo binds to DISPLAY
    ''' text and ID values from the start.
    ''' </summary>
    Private Sub LoadAnesthesiaConversionFactors()
        CmAnesthesiaConversionFactor.DisplayMember = "DISPLAY"
        CmAnesthesiaConversionFactor.ValueMember = "ID"
        CmAnesthesiaConversionFactor.DataSource = AnesthesiaConversionFactors.GetFactorComboList()
    End Sub

    ''' <summary>
    ''' Binds the list if it is still empty, then selects the item whose ID equals the stored factor
    ''' id.
    ''' </summary>
    Private Sub SetAnesthesiaConversionFactorValue()
        If CmAnesthesiaConversionFactor.DataSource Is Nothing Then
            LoadAnesthesiaConversionFactors()
        End If
        CmAnesthesiaConversionFactor.SelectedValue = IdAnesthesiaConversionFactor
    End Sub

    ''' <summary>
    ''' Returns 0 when nothing is selected or the selected value is not integer text, because
    ''' TryParse leaves id at 0 on failure.
    ''' </summary>
    Private Function GetSelectedAnesthesiaConversionFactorId() As Integer
        If CmAnesthesiaConversionFactor Is Nothing OrElse CmAnesthesiaConversionFactor.SelectedValue Is Nothing Then
            Return 0
        End If
        Dim id As Integer = 0
        Integer.TryParse(CmAnesthesiaConversionFactor.SelectedValue.ToString(), id)
        Return id
    End Function

    ''' <summary>
    ''' Enables the pickers by their values, and only with the ENSETUP right. With fee rate &gt; 0
    ''' and no factor, only the fee rate is enabled. With a factor &gt; 0 and no fee rate, only the
    ''' factor is enabled. With both set, as loaded from the database, both stay enabled so the user
    ''' can clear one. With neither set, both are enabled.
    ''' </summary>
    Private Sub ApplyFeeScheduleAnesthesiaLock()
        If CmFeeRate Is Nothing OrElse CmAnesthesiaConversionFactor Is Nothing Then
            Exit Sub
        End If

        Dim canEdit As Boolean = SC.GetRight("ENSETUP").CanAccess
        Dim feeRateHasValue As Boolean = CmFeeRate.Value > 0
        Dim anesthesiaFactorHasValue As Boolean = GetSelectedAnesthesiaConversionFactorId() > 0

        If feeRateHasValue AndAlso anesthesiaFactorHasValue Then
            CmFeeRate.Enabled = canEdit
            CmAnesthesiaConversionFactor.Enabled = canEdit
            Exit Sub
        End If

        CmFeeRate.Enabled = canEdit AndAlso Not anesthesiaFactorHasValue
        CmAnesthesiaConversionFactor.Enabled = canEdit AndAlso Not feeRateHasValue
    End Sub

    ''' <summary>
    ''' Shows the name of the factor with the current id in the hidden text box, or an empty string
    ''' when no row matches.
    ''' </summary>
    Private Sub SetAnesthesiaConversionFactorText()
        Dim dr As DataRow
        dr = AnesthesiaConversionFactors.GetRowById(IdAnesthesiaConversionFactor)
        If dr Is Nothing Then
            TxAnesthesiaConversionFactor.Text = ""
        Else
            TxAnesthesiaConversionFactor.Text = CType(dr("NAME"), String).Trim
        End If
    End Sub
    ''' <summary>
    ''' Keeps the separate anesthesia button hidden and disabled; the same three flags stay editable
    ''' through the Options dialog.
    ''' </summary>
    Private Sub HideAnesthesia()
        BtAnesthesia.Visible = False
        BtAnesthesia.Enabled = False
    End Sub
    Private Sub Form_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        RF.Close(Me)
    End Sub
End Class
