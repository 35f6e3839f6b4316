' Edits one provider's PHYS row in a dialog. The constructors choose new or edit mode from the id.
' FormNew then loads the row and its per-insurance ID rows, and rebuilds the designer layout into
' a header, an info section and a tab area driven by a side navigation panel. Grid1 edits a
' detached copy of the PHYSIDS rows, so grid changes reach the database only when saving. Save
' runs ValidateData, then an open-claims notice, then SaveData, which writes the controls back
' into the row and replaces all PHYSIDS rows for the provider. Two nested combo classes supply the
' grid's ID-type and address columns.
Imports MySql.Data.MySqlClient

Public Class FrProviderEdit
  Inherits bsFormRf
  ''' <summary>
  ''' Provider row read by LoadData and written back by SaveData. When the lookup returns Nothing,
  ''' the Provider* helpers and GetProviderInactiveValue fall back to defaults.
  ''' </summary>
  Private rwPhys As DataRow
  ''' <summary>
  ''' Starts as the constructor argument. SaveData replaces it with the id returned by SaveRowById,
  ''' and SavePhysIds then uses that id as IDPHYS.
  ''' </summary>
  Private CurID As Integer
  Private Mode As Integer
  Private sOldUPINValue As String = ""

  ''' <summary>
  ''' PHYSIDS rows as read, plus the derived _IDPHIDTYPE and ISINSUR columns added by LoadPhysIds.
  ''' SaveIds rebuilds this table from dvData_PhysIds before SavePhysIds writes it out.
  ''' </summary>
  Private dvPhysIDs As DataView
  Private dvPhysAddress As DataView
  ''' <summary>
  ''' Set at the end of GridInit. RePos resizes grid columns only once this is True, because Resize
  ''' can fire before the grid has columns.
  ''' </summary>
  Private IsGridFilled As Boolean
  ''' <summary>
  ''' Working copy bound to Grid1 and shared with both nested combos. Deleting from it or adding to
  ''' it does not touch dvPhysIDs until SaveIds runs.
  ''' </summary>
  Private dvData_PhysIds As DataView
  Private dvData_PhysAddress As DataView
  Private lClickInFirstColumn As Boolean
  Private CmType As MyCmbPhysIDType
  Private CmPhysAddress As MyCmbPhysAddress
  Private PnlProviderHeader As Windows.Forms.Panel
  Private LbProviderHeaderName As Windows.Forms.Label
  Private LbProviderHeaderMeta As Windows.Forms.Label
  Private LbProviderHeaderTax As Windows.Forms.Label
  Private PnlProviderNav As Windows.Forms.Panel
  ''' <summary>
  ''' Nav labels in creation order. Each label's Tag holds the tab index it selects, and
  ''' UpdateProviderNavSelection colors each label by comparing that Tag.
  ''' </summary>
  Private ProviderNavItems As New ArrayList
  Private BtProviderModernSave As Windows.Forms.Button
  Private BtProviderModernCancel As Windows.Forms.Button
  Private ChInactive As Windows.Forms.CheckBox
  ''' <summary>
  ''' Site ID as it was at load time. ValidateData compares against it so the clearinghouse warning
  ''' appears only when a previously blank Site ID gets a value.
  ''' </summary>
  Private PrevTxSiteId As String

  Public Sub New()
    _New()
  End Sub

  ''' <summary>
  ''' An id of 0 means a new provider. Any other id edits the existing row. The parameterless
  ''' constructor leaves Mode at its Integer default.
  ''' </summary>
  Public Sub New(ByVal lcCurId As Integer)
    CurID = lcCurId
    If lcCurId = 0 Then '"New provider"
      Mode = Main.C_NEW
    Else
      Mode = Main.C_EDIT
    End If
    _New()
  End Sub

  Private Sub _New()
    InitializeComponent()
    FormNew()
  End Sub

  ''' <summary>
  ''' Order matters here. The combos are filled and CmEnity gets its two items before LoadData
  ''' assigns values to them. SetControls reads the loaded entity and company state.
  ''' ApplyProviderUiStyle copies the loaded name and codes into the header. RePos places the
  ''' buttons that the styling step creates.
  ''' </summary>
  Private Sub FormNew()
    Cursor = Cursors.WaitCursor
    TxLastName.IsCapitalizeFirstLetter = True
    TxFirstName.IsCapitalizeFirstLetter = True
    TxMiddleName.IsCapitalizeFirstLetter = True
    TxAddress1.IsCapitalizeAllWords = True
    TxAddress2.IsCapitalizeAllWords = True
    TxName33.IsCapitalizeAllWords = True
    CmServTp.ReloadData()
    CmStates.ReloadData()
    CmFacility.ReloadData()
    CmPhysSpecialty.ReloadData()
    CmPStates.ReloadData()
    CmP2States.ReloadData()
    ' Ensures the INACTIVE column exists before the provider row is read. SaveData and
    ' GetProviderInactiveValue still check the row's columns, so a row without it is tolerated.
    EnsureProviderInactiveField()

    CmEnity.Items.Add("Person")
    CmEnity.Items.Add("Non-Person")
    CmEnity.DropDownStyle = ComboBoxStyle.DropDownList
    If Mode = Main.C_NEW Then
      Text = "Edit New Provider Data"
    Else
      Text = "Edit Provider Data"
    End If

    ' GridInit needs dvData_PhysIds, so it runs only when LoadData found the row and built the
    ' copy.
    If LoadData() Then GridInit()
    SetControls()
    ApplyProviderUiStyle()
    RePos()
    Main.WaitDelete()
  End Sub
  ''' <summary>
  ''' A new provider starts on the ID code. An existing one starts on the last name.
  ''' </summary>
  Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    Cursor = Cursors.Default
    If Mode = Main.C_NEW Then
      TxCode.Focus()
    Else
      TxLastName.Focus()
    End If
  End Sub

  ''' <summary>
  ''' Runs once after loading and again on every entity or company change. Without the ENSETUP
  ''' right, most inputs and both grid buttons are disabled. StyleProviderButtons copies BtSave's
  ''' state to the visible Save button only when it runs.
  ''' </summary>
  Private Sub SetControls()
    ' Box 33 name is editable only for the Non-Person entity, which is index 1.
    If CmEnity.SelectedIndex = 1 Then
      TxName33.Enabled = True
    Else
      TxName33.Enabled = False
    End If

    TxCompany.Enabled = ChCompany.Checked
    If Not Main.SC.GetRight("ENSETUP").CanAccess Then
      BtSave.Enabled = False
      TxLastName.Enabled = False
      TxFirstName.Enabled = False
      TxMiddleName.Enabled = False
      TxCode.Enabled = False
      TxTaxID.Enabled = False
      TxLicense.Enabled = False
      TxCity.Enabled = False
      TxAddress1.Enabled = False
      TxAddress2.Enabled = False
      CmStates.Enabled = False
      TxZip.Enabled = False
      TxPhone.Enabled = False
      TxFax.Enabled = False
      TxCell.Enabled = False
      RbEIN.Enabled = False
      RbSSN.Enabled = False
      TxTitle.Enabled = False
      TxRate.Enabled = False
      TxUPIN.Enabled = False
      CmServTp.Enabled = False
      CmFacility.Enabled = False
      TxProvNPI.Enabled = False
      TxName33.Enabled = False
      TxBillNPI.Enabled = False
      BtAdd.Enabled = False
      BtDelete.Enabled = False
      TxSiteId.Enabled = False
      TxPercent.Enabled = False
      TxCompany.Enabled = False
    End If
    ' This check runs after the rights block. With LC_AnesthesiaMinutes on, TxRate is enabled even
    ' for a user without ENSETUP. With it off, TxRate is always disabled.
    If Main.LC_AnesthesiaMinutes Then
      TxRate.Enabled = True
    Else
      TxRate.Enabled = False
    End If
  End Sub

  Private Sub EnsureProviderInactiveField()
    Try
      ' SHOW COLUMNS ... LIKE returns one row when the column exists. A count of 0 triggers the
      ' ALTER. The default of 0 makes every existing provider read as active.
      If Main.DM.GetData("SHOW COLUMNS FROM PHYS LIKE 'INACTIVE'", True).Count = 0 Then
        Main.DM.Execute("ALTER TABLE PHYS ADD INACTIVE TINYINT(1) NOT NULL DEFAULT 0")
      End If
    Catch ex As Exception
      ' A failure does not stop the form. The message is passed to Main.tr, and later code checks
      ' for the column before using it.
      Main.tr("Unable to ensure PHYS.INACTIVE: " & ex.Message)
    End Try
  End Sub

  ''' <summary>
  ''' Layout is suspended so the many moves and resizes below apply in one pass. The client size is
  ''' fixed at 680x827, which RePos then uses for button placement.
  ''' </summary>
  Private Sub ApplyProviderUiStyle()
    SuspendLayout()
    ClientSize = New Drawing.Size(680, 827)
    BackColor = Drawing.Color.FromArgb(244, 247, 251)
    BuildProviderHeader()
    StyleProviderInfoSection()
    StyleProviderTabs()
    StyleProviderButtons()
    ResumeLayout(False)
  End Sub

  ''' <summary>
  ''' Controls are created only on the first call, guarded by the Nothing check. Later calls just
  ''' restyle them and refresh their text.
  ''' </summary>
  Private Sub BuildProviderHeader()
    If PnlProviderHeader Is Nothing Then
      PnlProviderHeader = New Windows.Forms.Panel
      LbProviderHeaderName = New Windows.Forms.Label
      LbProviderHeaderMeta = New Windows.Forms.Label
      LbProviderHeaderTax = New Windows.Forms.Label
      PnlProviderHeader.Controls.Add(LbProviderHeaderName)
      PnlProviderHeader.Controls.Add(LbProviderHeaderMeta)
      PnlProviderHeader.Controls.Add(LbProviderHeaderTax)
      Controls.Add(PnlProviderHeader)
    End If

    PnlProviderHeader.BackColor = Drawing.Color.FromArgb(235, 241, 249)
    PnlProviderHeader.Location = New Drawing.Point(0, 0)
    PnlProviderHeader.Size = New Drawing.Size(ClientSize.Width, 86)
    PnlProviderHeader.Anchor = Windows.Forms.AnchorStyles.Top Or Windows.Forms.AnchorStyles.Left Or Windows.Forms.AnchorStyles.Right

    LbProviderHeaderName.Font = New Drawing.Font("Segoe UI", 10.0!, Drawing.FontStyle.Bold)
    LbProviderHeaderName.ForeColor = Drawing.Color.FromArgb(9, 45, 90)
    LbProviderHeaderName.Location = New Drawing.Point(14, 43)
    LbProviderHeaderName.Size = New Drawing.Size(300, 20)
    ' The text is taken from the fields at styling time and is not updated while the user types.
    ' For a new provider with empty names this shows ", ".
    LbProviderHeaderName.Text = TxLastName.Text.Trim & ", " & TxFirstName.Text.Trim

    LbProviderHeaderMeta.Font = New Drawing.Font("Segoe UI", 8.25!, Drawing.FontStyle.Regular)
    LbProviderHeaderMeta.ForeColor = Drawing.Color.FromArgb(45, 62, 80)
    LbProviderHeaderMeta.Location = New Drawing.Point(14, 64)
    LbProviderHeaderMeta.Size = New Drawing.Size(420, 18)
    LbProviderHeaderMeta.Text = "ID Code: " & TxCode.Text.Trim & "    ·    Title: " & TxTitle.Text.Trim & "    ·    NPI: " & TxProvNPI.Text.Trim

    LbProviderHeaderTax.Font = New Drawing.Font("Segoe UI", 8.25!, Drawing.FontStyle.Regular)
    LbProviderHeaderTax.ForeColor = Drawing.Color.FromArgb(45, 62, 80)
    LbProviderHeaderTax.Location = New Drawing.Point(486, 54)
    LbProviderHeaderTax.Size = New Drawing.Size(90, 18)
    LbProviderHeaderTax.Text = "Tax ID: " & TxTaxID.Text.Trim

    ' The SSN/EIN radio buttons move out of their designer parent into the header, to the right of
    ' the tax label at x 486 to 576.
    RbSSN.Parent = PnlProviderHeader
    RbEIN.Parent = PnlProviderHeader
    RbSSN.Location = New Drawing.Point(592, 53)
    RbEIN.Location = New Drawing.Point(632, 53)
    RbSSN.BringToFront()
    RbEIN.BringToFront()
  End Sub

  Private Sub StyleProviderInfoSection()
    GroupBox1.Text = "PROVIDER INFO"
    GroupBox1.Font = New Drawing.Font("Segoe UI", 8.25!, Drawing.FontStyle.Bold)
    GroupBox1.ForeColor = Drawing.Color.FromArgb(7, 66, 120)
    GroupBox1.BackColor = Drawing.Color.White
    GroupBox1.Location = New Drawing.Point(14, 98)
    GroupBox1.Size = New Drawing.Size(650, 368)
    GroupBox1.Anchor = Windows.Forms.AnchorStyles.Top Or Windows.Forms.AnchorStyles.Left Or Windows.Forms.AnchorStyles.Right

    ' The checkbox is created here, after LoadData has already run. LoadData therefore skipped its
    ' ChInactive branch, and the stored value is applied at creation instead.
    If ChInactive Is Nothing Then
      ChInactive = New Windows.Forms.CheckBox
      ChInactive.Name = "ChInactive"
      ChInactive.Text = "Inactive"
      ChInactive.AutoSize = True
      ChInactive.Checked = GetProviderInactiveValue()
      ChInactive.BackColor = Drawing.Color.White
      GroupBox1.Controls.Add(ChInactive)
    ElseIf ChInactive.Parent IsNot GroupBox1 Then
      GroupBox1.Controls.Add(ChInactive)
    End If

    ' Rows sit 54 pixels apart: labels at y 34, 88, 142, 196, 250 and 304, with each input 20
    ' pixels below its label.
    MoveProviderLabel(Label13, 14, 34, 90, "ID Code")
    MoveProviderInput(TxCode, 14, 54, 90, 28)
    MoveProviderLabel(BsLabel5, 115, 34, 130, "Claim Provider Code")
    MoveProviderInput(TxClaimProvCode, 115, 54, 130, 28)
    ChCompany.Location = New Drawing.Point(255, 59)
    ChInactive.Location = New Drawing.Point(340, 59)
    MoveProviderLabel(Lb2, 14, 88, 100, "Last Name")
    MoveProviderInput(TxLastName, 14, 108, 275, 28)
    MoveProviderLabel(Label1, 300, 88, 100, "First Name")
    MoveProviderInput(TxFirstName, 300, 108, 275, 28)
    MoveProviderLabel(Label2, 585, 88, 40, "MI")
    MoveProviderInput(TxMiddleName, 585, 108, 50, 28)
    MoveProviderLabel(LbTitle, 14, 142, 90, "Title")
    MoveProviderInput(TxTitle, 14, 162, 90, 28)
    MoveProviderLabel(Label14, 115, 142, 90, "Tax ID")
    MoveProviderInput(TxTaxID, 115, 162, 130, 28)
    MoveProviderLabel(LbTaxonomy, 255, 142, 100, "Taxonomy")
    MoveProviderInput(TxTaxonomy, 255, 162, 190, 28)
    MoveProviderLabel(BsLabel6, 455, 142, 90, "Spec")
    MoveProviderInput(CmPhysSpecialty, 455, 162, 180, 28)
    MoveProviderLabel(LbNPI, 14, 196, 90, "NPI")
    MoveProviderInput(TxProvNPI, 14, 216, 120, 28)
    MoveProviderLabel(BsLabel2, 145, 196, 90, "Site ID#")
    MoveProviderInput(TxSiteId, 145, 216, 280, 28)
    MoveProviderLabel(BsLabel1, 435, 196, 110, "Anes. Cash Rate")
    MoveProviderInput(TxRate, 435, 216, 100, 28)
    MoveProviderLabel(BsLabel3, 545, 196, 80, "% Percent")
    MoveProviderInput(TxPercent, 545, 216, 90, 28)
    MoveProviderLabel(Label16, 14, 250, 90, "License #")
    MoveProviderInput(TxLicense, 14, 270, 120, 28)
    MoveProviderLabel(Label11, 145, 250, 100, "Type of Service")
    MoveProviderInput(CmServTp, 145, 270, 80, 28)
    MoveProviderLabel(BsLabel4, 258, 250, 70, "Facility")
    MoveProviderInput(CmFacility, 258, 270, 377, 28)
    MoveProviderLabel(Label5, 14, 304, 90, "UPIN")
    MoveProviderInput(TxUPIN, 14, 324, 120, 28)
    MoveProviderLabel(Label12, 145, 304, 90, "CLIA ID#")
    MoveProviderInput(TxCliaId, 145, 324, 160, 28)
    TxCompany.Visible = ChCompany.Checked
  End Sub

  ''' <summary>
  ''' The group box is split into a 170-pixel nav panel and the tab control to its right. The nav
  ''' labels replace the tab headers.
  ''' </summary>
  Private Sub StyleProviderTabs()
    GroupBox2.Text = ""
    GroupBox2.BackColor = Drawing.Color.White
    GroupBox2.Location = New Drawing.Point(14, 476)
    GroupBox2.Size = New Drawing.Size(650, 282)
    GroupBox2.Anchor = Windows.Forms.AnchorStyles.Top Or Windows.Forms.AnchorStyles.Left Or Windows.Forms.AnchorStyles.Right

    ' Panel creation, the nav items and the SelectedIndexChanged handler are added only once, so
    ' calling this again cannot attach duplicate handlers.
    If PnlProviderNav Is Nothing Then
      PnlProviderNav = New Windows.Forms.Panel
      GroupBox2.Controls.Add(PnlProviderNav)
      ' Each nav item's index must match the position of the TabPage whose content it names.
      ' ProviderNav_Click sets SelectedIndex directly from that index.
      CreateProviderNavItem(0, "Billing Provider", "Box 33")
      CreateProviderNavItem(1, "Pay-To Address", "Override")
      CreateProviderNavItem(2, "Pay-To P.O. Box", "P.O. Box")
      CreateProviderNavItem(3, "Insurance IDs", "Per-payer")
      AddHandler BsTabControl1.SelectedIndexChanged, AddressOf ProviderTab_SelectedIndexChanged
    End If

    PnlProviderNav.BackColor = Drawing.Color.FromArgb(226, 233, 242)
    PnlProviderNav.Location = New Drawing.Point(0, 0)
    PnlProviderNav.Size = New Drawing.Size(170, 282)

    ' A 1x1 flat-button tab strip, placed at y -20 with the height raised by 20 (282 + 20 = 302),
    ' hides the built-in tab headers above the group box. Only the nav panel can switch pages.
    BsTabControl1.Dock = Windows.Forms.DockStyle.None
    BsTabControl1.Appearance = Windows.Forms.TabAppearance.FlatButtons
    BsTabControl1.SizeMode = Windows.Forms.TabSizeMode.Fixed
    BsTabControl1.ItemSize = New Drawing.Size(1, 1)
    BsTabControl1.Location = New Drawing.Point(170, -20)
    BsTabControl1.Size = New Drawing.Size(480, 302)

    For Each pg As Windows.Forms.TabPage In BsTabControl1.TabPages
      pg.BackColor = Drawing.Color.White
    Next

    StyleProviderBillingTab()
    StyleProviderPayToTab(TabPage4, TxP2Address, TxP2City, CmP2States, TxP2ZipCode, BsLabel18, BsLabel15, BsLabel17, BsLabel16, "Leave blank to use the Billing Provider address above.")
    StyleProviderPayToTab(TabPage2, TxPAddress, TxPCity, CmPStates, TxPZip, BsLabel14, BsLabel9, BsLabel13, BsLabel10, "Enter P.O. Box address only. Leave blank if not applicable.")
    BsLabel8.Visible = False
    StyleProviderInsuranceIdTab()
    UpdateProviderNavSelection()
  End Sub

  Private Sub StyleProviderBillingTab()
    MoveProviderLabel(BsLabel11, 16, 24, 80, "Name")
    MoveProviderInput(TxName33, 16, 44, 340, 28)
    MoveProviderLabel(BsLabel12, 370, 24, 80, "Entity")
    MoveProviderInput(CmEnity, 370, 44, 105, 28)

    MoveProviderLabel(LbBillNPI, 16, 76, 90, "NPI")
    MoveProviderInput(TxBillNPI, 16, 96, 130, 28)
    MoveProviderLabel(LbCommercial, 160, 76, 120, "Commercial ID")
    MoveProviderInput(TxCommercial, 160, 96, 165, 28)
    ChIsAPI.Location = New Drawing.Point(332, 100)
    MoveProviderLabel(BsLabel7, 380, 76, 70, "Tax")
    MoveProviderInput(TxBillTaxonomy, 380, 96, 95, 28)

    MoveProviderLabel(Label3, 16, 128, 80, "Address")
    MoveProviderInput(TxAddress1, 16, 148, 230, 28)
    MoveProviderLabel(Label4, 16, 180, 80, "City")
    MoveProviderInput(TxCity, 16, 200, 230, 28)
    MoveProviderLabel(Label10, 260, 180, 60, "State")
    MoveProviderInput(CmStates, 260, 200, 60, 28)
    MoveProviderLabel(Label6, 330, 180, 60, "Zip")
    MoveProviderInput(TxZip, 330, 200, 145, 28)

    MoveProviderLabel(Label7, 16, 232, 80, "Phone")
    MoveProviderInput(TxPhone, 16, 252, 150, 28)
    MoveProviderLabel(Label8, 180, 232, 80, "Fax")
    MoveProviderInput(TxFax, 180, 252, 150, 28)
    MoveProviderLabel(Label9, 344, 232, 80, "Cell")
    MoveProviderInput(TxCell, 344, 252, 131, 28)
    MoveProviderLabel(Label6, 330, 180, 60, "Zip")
    MoveProviderInput(TxAddress2, 260, 148, 215, 28)
  End Sub

  Private Sub StyleProviderPayToTab(ByVal page As Windows.Forms.TabPage, ByVal address As Windows.Forms.Control, ByVal city As Windows.Forms.Control, ByVal state As Windows.Forms.Control, ByVal zip As Windows.Forms.Control, ByVal addressLabel As Windows.Forms.Control, ByVal cityLabel As Windows.Forms.Control, ByVal stateLabel As Windows.Forms.Control, ByVal zipLabel As Windows.Forms.Control, ByVal noteText As String)
    ' The note label is looked up by name, so restyling reuses it rather than adding a second
    ' label to the page.
    Dim note As Windows.Forms.Label = TryCast(page.Controls("ProviderPayToNote"), Windows.Forms.Label)
    If note Is Nothing Then
      note = New Windows.Forms.Label
      note.Name = "ProviderPayToNote"
      page.Controls.Add(note)
    End If

    note.BackColor = Drawing.Color.FromArgb(255, 250, 219)
    note.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    note.Font = New Drawing.Font("Segoe UI", 8.25!, Drawing.FontStyle.Regular)
    note.ForeColor = Drawing.Color.FromArgb(90, 70, 0)
    note.Location = New Drawing.Point(16, 26)
    note.Size = New Drawing.Size(459, 26)
    note.TextAlign = Drawing.ContentAlignment.MiddleLeft
    ' The two leading spaces keep the text off the label's left border.
    note.Text = "  " & noteText

    MoveProviderLabel(addressLabel, 16, 64, 120, "Address")
    MoveProviderInput(address, 16, 84, 459, 28)
    MoveProviderLabel(cityLabel, 16, 122, 120, "City")
    MoveProviderInput(city, 16, 142, 250, 28)
    MoveProviderLabel(stateLabel, 276, 122, 60, "State")
    MoveProviderInput(state, 276, 142, 60, 28)
    MoveProviderLabel(zipLabel, 346, 122, 60, "Zip")
    MoveProviderInput(zip, 346, 142, 129, 28)
  End Sub

  Private Sub StyleProviderInsuranceIdTab()
    ' Reuses the note label by name, the same way StyleProviderPayToTab does.
    Dim note As Windows.Forms.Label = TryCast(TabPage3.Controls("ProviderInsuranceNote"), Windows.Forms.Label)
    If note Is Nothing Then
      note = New Windows.Forms.Label
      note.Name = "ProviderInsuranceNote"
      TabPage3.Controls.Add(note)
    End If

    note.Font = New Drawing.Font("Segoe UI", 8.25!, Drawing.FontStyle.Regular)
    note.ForeColor = Drawing.Color.FromArgb(45, 62, 80)
    note.Location = New Drawing.Point(16, 22)
    note.Size = New Drawing.Size(460, 34)
    note.Text = "Per-insurance ID overrides for this provider. Used when a payer requires a different identifier."

    ' Places the grid and the Add/Delete buttons under the note inside the 480-wide page.
    Grid1.Location = New Drawing.Point(16, 66)
    Grid1.Size = New Drawing.Size(459, 88)
    BtAdd.Location = New Drawing.Point(16, 164)
    BtDelete.Location = New Drawing.Point(86, 164)
  End Sub

  ''' <summary>
  ''' The designer buttons are hidden and replaced by flat buttons wired to the same handlers, so
  ''' Save and Cancel behave the same from either set.
  ''' </summary>
  Private Sub StyleProviderButtons()
    BtSave.Visible = False
    BtCancel.Visible = False

    If BtProviderModernSave Is Nothing Then
      BtProviderModernSave = New Windows.Forms.Button
      BtProviderModernCancel = New Windows.Forms.Button
      AddHandler BtProviderModernSave.Click, AddressOf BtSave_Click
      AddHandler BtProviderModernCancel.Click, AddressOf BtClose_Click
      Controls.Add(BtProviderModernSave)
      Controls.Add(BtProviderModernCancel)
    End If

    BtProviderModernSave.Text = "Save"
    BtProviderModernSave.Font = New Drawing.Font("Segoe UI", 8.25!, Drawing.FontStyle.Bold)
    BtProviderModernSave.ForeColor = Drawing.Color.White
    BtProviderModernSave.BackColor = Drawing.Color.FromArgb(25, 85, 150)
    BtProviderModernSave.FlatStyle = Windows.Forms.FlatStyle.Flat
    BtProviderModernSave.FlatAppearance.BorderColor = Drawing.Color.FromArgb(25, 85, 150)
    BtProviderModernSave.Size = New Drawing.Size(75, 28)
    ' SetControls has already run by now, so a user without ENSETUP also gets a disabled Save
    ' here.
    BtProviderModernSave.Enabled = BtSave.Enabled

    BtProviderModernCancel.Text = "Cancel"
    BtProviderModernCancel.Font = New Drawing.Font("Segoe UI", 8.25!, Drawing.FontStyle.Regular)
    BtProviderModernCancel.BackColor = Drawing.Color.White
    BtProviderModernCancel.FlatStyle = Windows.Forms.FlatStyle.Flat
    BtProviderModernCancel.FlatAppearance.BorderColor = Drawing.Color.FromArgb(190, 200, 212)
    BtProviderModernCancel.Size = New Drawing.Size(65, 28)
  End Sub

  ''' <summary>
  ''' Items are stacked 50 pixels apart at y = index * 50, so index 3 occupies y 150 to 200 of the
  ''' 282-high panel.
  ''' </summary>
  Private Sub CreateProviderNavItem(ByVal index As Integer, ByVal title As String, ByVal subtitle As String)
    Dim lb As New Windows.Forms.Label
    lb.Tag = index
    lb.Text = title & vbCrLf & subtitle
    lb.TextAlign = Drawing.ContentAlignment.MiddleLeft
    lb.Font = New Drawing.Font("Segoe UI", 8.25!, Drawing.FontStyle.Bold)
    lb.Padding = New Windows.Forms.Padding(14, 0, 0, 0)
    lb.Location = New Drawing.Point(0, index * 50)
    lb.Size = New Drawing.Size(170, 50)
    lb.Cursor = Windows.Forms.Cursors.Hand
    AddHandler lb.Click, AddressOf ProviderNav_Click
    PnlProviderNav.Controls.Add(lb)
    ProviderNavItems.Add(lb)
  End Sub

  ''' <summary>
  ''' Setting SelectedIndex raises SelectedIndexChanged only when the value changes. The explicit
  ''' update also covers a click on the page that is already selected.
  ''' </summary>
  Private Sub ProviderNav_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim lb As Windows.Forms.Label = CType(sender, Windows.Forms.Label)
    BsTabControl1.SelectedIndex = CInt(lb.Tag)
    UpdateProviderNavSelection()
  End Sub

  Private Sub ProviderTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    UpdateProviderNavSelection()
  End Sub

  ''' <summary>
  ''' Exactly one label is highlighted: the one whose Tag equals SelectedIndex. All others get the
  ''' panel color.
  ''' </summary>
  Private Sub UpdateProviderNavSelection()
    For Each obj As Object In ProviderNavItems
      Dim lb As Windows.Forms.Label = CType(obj, Windows.Forms.Label)
      Dim selected As Boolean = CInt(lb.Tag) = BsTabControl1.SelectedIndex
      lb.BackColor = If(selected, Drawing.Color.FromArgb(30, 82, 145), Drawing.Color.FromArgb(226, 233, 242))
      lb.ForeColor = If(selected, Drawing.Color.White, Drawing.Color.FromArgb(25, 44, 65))
    Next
  End Sub

  ''' <summary>
  ''' Applies the shared label font, color and position with a fixed height of 18. Text alignment is
  ''' set only on real Label controls, since other controls are passed here too.
  ''' </summary>
  Private Sub MoveProviderLabel(ByVal ctl As Windows.Forms.Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal text As String)
    ctl.Text = text
    ctl.Font = New Drawing.Font("Segoe UI", 8.0!, Drawing.FontStyle.Regular)
    ctl.ForeColor = Drawing.Color.FromArgb(55, 70, 90)
    ctl.Location = New Drawing.Point(x, y)
    ctl.Size = New Drawing.Size(w, 18)
    If TypeOf ctl Is Windows.Forms.Label Then
      DirectCast(ctl, Windows.Forms.Label).TextAlign = Drawing.ContentAlignment.MiddleLeft
    End If
  End Sub

  ''' <summary>
  ''' Only width and position are applied. The height stays at the control's own Height.
  ''' </summary>
  Private Sub MoveProviderInput(ByVal ctl As Windows.Forms.Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
    ctl.Font = New Drawing.Font("Segoe UI", 8.25!, Drawing.FontStyle.Bold)
    ctl.Location = New Drawing.Point(x, y)
    ctl.Size = New Drawing.Size(w, ctl.Height)
    ctl.BackColor = Drawing.Color.FromArgb(250, 252, 255)
  End Sub

  Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
    Close()
  End Sub

  ''' <summary>
  ''' Nothing is saved when validation fails. The inactive notice is informational only. The dialog
  ''' closes with OK only when SaveData succeeds, so a duplicate code leaves the form open.
  ''' </summary>
  Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
    If ValidateData() Then
      WarnIfProviderInactiveWithOpenClaims()
      If SaveData() Then
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Fills city and state from the selected zip code. An unknown id leaves both fields as they
  ''' were.
  ''' </summary>
  Private Sub TxZip_ValueChanged(ByRef data As bsLookUpControl.bsLookUpResultData) Handles TxZip.ValueChanged
    Dim row As DataRow = Main.DM.ZipCodes.GetRowById2(data.Value)
    If row IsNot Nothing Then
      TxCity.Text = CStr(row.Item("CITY")).Trim
      CmStates.Text = CStr(row.Item("STATE")).Trim
    End If
  End Sub

  ''' <summary>
  ''' Escape closes the form, and the key still passes to the base handler.
  ''' </summary>
  Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
    If keyData = Keys.Escape Then
      Me.Close()
    End If
    Return MyBase.ProcessDialogKey(keyData)
  End Function

  ''' <summary>
  ''' IsLoaded becomes True only at the end of LoadData, so the SelectedIndex assignment made during
  ''' loading does not rerun SetControls. FormNew calls it afterwards.
  ''' </summary>
  Private Sub CmEnity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmEnity.SelectedIndexChanged
    If IsLoaded Then SetControls()
  End Sub

  Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
    ' Every row in the copy was added with Rows.Add and never accepted. Delete therefore removes
    ' the row from the table outright instead of marking it Deleted, so SaveIds never meets a
    ' deleted row.
    If Grid1.CurrentRowIndex >= 0 Then dvData_PhysIds(Grid1.CurrentRowIndex).Row.Delete()
    Grid1.Refresh()
    Grid1.Focus()
  End Sub

  Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
    ' New rows start with type 0 and empty codes. SavePhysIds skips a row whose type is still 0,
    ' so an untouched added row is not stored.
    Dim row As DataRow = dvData_PhysIds.Table.NewRow
    row("_IDPHIDTYPE") = 0
    row("CODE24K") = ""
    row("CODE31") = ""
    row("CODE33ANPI") = ""
    row("CODEEREF") = ""
    row("CODE33") = ""
    row("ISINSUR") = 0
    row("IDPHYSADDR") = 0
    row("TAXID") = ""
    dvData_PhysIds.Table.Rows.Add(row)
    Grid1.Refresh()
    ' Moves the cursor to the new row, which is last in the view.
    Grid1.CurrentRowIndex = dvData_PhysIds.Count - 1
    Grid1.Focus()
    Grid1.Controls(2).Select()
  End Sub

  ''' <summary>
  ''' Returns False when no provider row is found, leaving the fields empty and IsLoaded False. The
  ''' PHYSIDS and PHYSADDRESS views are read first so they exist even in that case.
  ''' </summary>
  Private Function LoadData() As Boolean
    rwPhys = Main.DM.Phys.GetRowAddById(CurID)
    LoadPhysIds()
    LoadPhysAddress()
    If rwPhys Is Nothing Then Return False

    Main.FillTxText(TxLastName, ProviderString("LASTNAME"))
    Main.FillTxText(TxFirstName, ProviderString("FIRSTNAME"))
    Main.FillTxText(TxMiddleName, ProviderString("MIDDLENAME"))
    Main.FillTxText(TxTitle, ProviderString("TITLE"))
    Main.FillTxText(TxCode, ProviderString("CODE"))
    Main.FillTxText(TxTaxID, ProviderString("TAXID"))
    Main.FillTxText(TxTaxonomy, ProviderString("TAXONOMY"))
    Main.FillTxText(TxLicense, ProviderString("LICENSE"))
    Main.FillTxText(TxClaimProvCode, ProviderString("PROVCODEID"))
    Main.FillTxText(TxCommercial, ProviderString("COMMERCID"))

    ' A null facility leaves the combo at whatever ReloadData selected.
    If Not (TypeOf rwPhys.Item("IDFACILITY") Is DBNull) Then
      CmFacility.Value = CInt(rwPhys.Item("IDFACILITY"))
    End If

    Main.FillTxText(TxUPIN, ProviderString("PROVUPIN"))
    Main.FillTxText(TxName33, ProviderString("NAME33"))
    TxRate.Value = ProviderDecimal("RATE")
    TxPercent.Value = ProviderDecimal("PERCENT")
    Main.FillTxText(TxCity, ProviderString("CITY"))
    Main.FillTxText(TxAddress1, ProviderString("ADDRESS1"))
    Main.FillTxText(TxAddress2, ProviderString("ADDRESS2"))
    Main.FillTxText(TxCliaId, ProviderString("CLIAID"))
    TxZip.Text = ProviderString("ZIP").Trim
    TxZip.TextExt = ProviderString("ZIPEXT").Trim
    TxPhone.Value = ProviderString("PHONE").Trim
    TxFax.Value = ProviderString("FAX").Trim
    TxCell.Value = ProviderString("CELL").Trim
    CmStates.Value = ProviderInt("IDSTATE")
    Main.FillTxText(TxSiteId, ProviderString("SITEID"))
    ' Stored trimmed so ValidateData can test for a blank Site ID at load time.
    PrevTxSiteId = ProviderString("SITEID").Trim
    Main.FillBlText(ChCompany, ProviderBool("ISCOMPANY"))
    ' ChInactive is Nothing on the first load from FormNew. StyleProviderInfoSection sets its
    ' value when it creates it.
    If ChInactive IsNot Nothing Then
      ChInactive.Checked = GetProviderInactiveValue()
    End If
    Main.FillTxText(TxCompany, ProviderString("COMPANYNAM"))

    ' A null TAXISSSN reads as False, so the default selection is EIN.
    If ProviderBool("TAXISSSN") Then
      RbEIN.Checked = False
      RbSSN.Checked = True
    Else
      RbEIN.Checked = True
      RbSSN.Checked = False
    End If

    sOldUPINValue = TxUPIN.Text.Trim
    Main.FillTxText(TxProvNPI, ProviderString("PROVNPI"))
    Main.FillTxText(TxBillNPI, ProviderString("BILLNPI"))

    ' Both 0 and C_ID_PERSON map to Person. Any other id maps to Non-Person.
    If ProviderInt("IDENITY") = 0 Or ProviderInt("IDENITY") = Main.C_ID_PERSON Then
      CmEnity.SelectedIndex = 0
    Else
      CmEnity.SelectedIndex = 1
    End If

    ' The grid edits these copies rather than the views just read, so closing without saving
    ' discards grid edits.
    dvData_PhysIds = LoadIds(dvPhysIDs)
    dvData_PhysAddress = LoadIds_PhysAddress(dvPhysAddress)
    CmPhysSpecialty.Value = ProviderInt("IDPHYSSPEC")
    CmServTp.Value = ProviderInt("IDSERVTP")
    Main.FillTxText(TxBillTaxonomy, ProviderString("BILLTAX"))
    Main.FillTxText(TxPAddress, ProviderString("PADDRESS"))
    Main.FillTxText(TxPCity, ProviderString("PCITY"))
    CmPStates.Value = ProviderInt("PIDSTATE")
    TxPZip.Text = ProviderString("PZIP").Trim
    TxPZip.TextExt = ProviderString("PZIPEXT").Trim
    ' Any exception while reading the P2 pay-to fields is swallowed. Whatever was filled before
    ' the error stays, and loading continues with ChIsAPI.
    Try
      Main.FillTxText(TxP2Address, ProviderString("P2ADDRESS"))
      Main.FillTxText(TxP2City, ProviderString("P2CITY"))
      CmP2States.Value = ProviderInt("P2IDSTATE")
      TxP2ZipCode.Text = ProviderString("P2ZIP").Trim
      TxP2ZipCode.TextExt = ProviderString("P2ZIPEXT").Trim
    Catch ex As Exception
    End Try
    ChIsAPI.Checked = ProviderBool("ISAPI")

    If dvData_PhysIds Is Nothing Then Return False
    IsLoaded = True
    Return True
  End Function

  ''' <summary>
  ''' This helper and the three below return an empty string, 0 or False when there is no row or the
  ''' field is DBNull. Otherwise they convert with CStr, CInt, CDec or CBool.
  ''' </summary>
  Private Function ProviderString(ByVal fieldName As String) As String
    If rwPhys Is Nothing OrElse TypeOf rwPhys.Item(fieldName) Is DBNull Then Return ""
    Return CStr(rwPhys.Item(fieldName))
  End Function

  Private Function ProviderInt(ByVal fieldName As String) As Integer
    If rwPhys Is Nothing OrElse TypeOf rwPhys.Item(fieldName) Is DBNull Then Return 0
    Return CInt(rwPhys.Item(fieldName))
  End Function

  Private Function ProviderDecimal(ByVal fieldName As String) As Decimal
    If rwPhys Is Nothing OrElse TypeOf rwPhys.Item(fieldName) Is DBNull Then Return 0
    Return CDec(rwPhys.Item(fieldName))
  End Function

  Private Function ProviderBool(ByVal fieldName As String) As Boolean
    If rwPhys Is Nothing OrElse TypeOf rwPhys.Item(fieldName) Is DBNull Then Return False
    Return CBool(rwPhys.Item(fieldName))
  End Function

  ''' <summary>
  ''' The style's MappingName must equal the bound table's name. The cloned table keeps the PHYSIDS
  ''' table's name, so the designer style binds to it.
  ''' </summary>
  Protected Sub GridInit()
    Grid1.TableStyles(0).MappingName = dvData_PhysIds.Table.TableName
    Grid1.TableStyles(0).AllowSorting = False
    CmType = New MyCmbPhysIDType(dvData_PhysIds, Grid1)
    CmPhysAddress = New MyCmbPhysAddress(dvData_PhysIds, Grid1)
    CmType.AllowAddItem = True
    CmType.ReloadData()
    CmPhysAddress.AllowAddItem = True
    CmPhysAddress.ReloadData()
    Grid1.AddComboColumn(CmType, "_IDPHIDTYPE", "Type", 100, 240, False)
    Grid1.AddTextColumn("CODE24K", "24J/Electronic", 80, 480, False, 16)
    Grid1.AddTextColumn("CODE31", "31", 60, 480, False, 16)
    Grid1.AddTextColumn("CODEEREF", "33B", 50, 480, False, 16)
    Grid1.AddTextColumn("CODE33", "NPI (Personal - 24J)", 80, 480, False, 16)
    Grid1.AddTextColumn("CODE33ANPI", "NPI (Group - 33A)", 70, 480, False, 16)
    Grid1.AddComboColumn(CmPhysAddress, "IDPHYSADDR", "Box 33 (Address)", 100, 240, False)
    Grid1.AddTextColumn("TAXID", "TAX ID", 80, 480, False, 12)
    Grid1.DataSource = dvData_PhysIds
    Grid1.ReadOnly = False

    ' The grid itself cannot add or delete rows. Rows change only through BtAdd and BtDelete,
    ' which work on the underlying table.
    dvData_PhysIds.AllowNew = False
    dvData_PhysIds.AllowDelete = False
    CmPhysAddress.IsLoaded = True
    Grid1.SelectRow(0)
    IsGridFilled = True
  End Sub
  ''' <summary>
  ''' Clone copies the schema but no rows. Each of the nine grid columns is copied by hand, and the
  ''' remaining columns such as ID and IDPHYS stay DBNull in the copy.
  ''' </summary>
  Private Function LoadIds(ByRef dvParentData As DataView) As DataView
    Dim dtData As DataTable = dvParentData.Table.Clone
    For Each r As DataRow In dvParentData.Table.Rows
      Dim nr = dtData.NewRow
      nr.Item("CODE31") = r.Item("CODE31")
      nr.Item("CODE33") = r.Item("CODE33")
      nr.Item("CODE24K") = r.Item("CODE24K")
      nr.Item("CODEEREF") = r.Item("CODEEREF")
      nr.Item("_IDPHIDTYPE") = r.Item("_IDPHIDTYPE")
      nr.Item("ISINSUR") = r.Item("ISINSUR")
      nr.Item("CODE33ANPI") = r.Item("CODE33ANPI")
      nr.Item("IDPHYSADDR") = r.Item("IDPHYSADDR")
      nr.Item("TAXID") = r.Item("TAXID")
      dtData.Rows.Add(nr)
      r = Nothing : nr = Nothing
    Next
    Return New DataView(dtData)
  End Function
  ''' <summary>
  ''' Builds a copy holding only IDPHYSADDR for each address row.
  ''' </summary>
  Private Function LoadIds_PhysAddress(ByRef dvParentData As DataView) As DataView
    Dim dtData As DataTable = dvParentData.Table.Clone
    For Each r As DataRow In dvParentData.Table.Rows
      Dim nr = dtData.NewRow
      nr.Item("IDPHYSADDR") = r.Item("IDPHYSADDR")
      dtData.Rows.Add(nr)
      r = Nothing : nr = Nothing
    Next
    Return New DataView(dtData)
  End Function

  ''' <summary>
  ''' Throws away the rows read at load time and rebuilds them from the grid copy. SavePhysIds then
  ''' writes this rebuilt table.
  ''' </summary>
  Private Sub SaveIds()
    dvPhysIDs.Table.Rows.Clear()
    For Each r As DataRow In dvData_PhysIds.Table.Rows
      Dim nr = dvPhysIDs.Table.NewRow
      nr.Item("CODE31") = r.Item("CODE31")
      nr.Item("CODE33") = r.Item("CODE33")
      nr.Item("CODE24K") = r.Item("CODE24K")
      nr.Item("CODEEREF") = r.Item("CODEEREF")
      nr.Item("_IDPHIDTYPE") = r.Item("_IDPHIDTYPE")
      nr.Item("ISINSUR") = r.Item("ISINSUR")
      nr.Item("CODE33ANPI") = r.Item("CODE33ANPI")
      nr.Item("IDPHYSADDR") = r.Item("IDPHYSADDR")
      nr.Item("TAXID") = r.Item("TAXID")
      dvPhysIDs.Table.Rows.Add(nr)
      r = Nothing : nr = Nothing
    Next
  End Sub

  ''' <summary>
  ''' SaveIds runs first, then every control is written back into rwPhys. The code uniqueness check
  ''' runs before anything reaches the database. On a duplicate code it returns False, leaving
  ''' rwPhys changed in memory but unsaved.
  ''' </summary>
  Private Function SaveData() As Boolean
    SaveIds()
    rwPhys.Item("LASTNAME") = TxLastName.Text.Trim
    rwPhys.Item("FIRSTNAME") = TxFirstName.Text.Trim
    rwPhys.Item("MIDDLENAME") = TxMiddleName.Text.Trim
    rwPhys.Item("TITLE") = TxTitle.Text.Trim
    rwPhys.Item("CODE") = TxCode.Text.Trim
    rwPhys.Item("TAXID") = TxTaxID.Text.Trim
    rwPhys.Item("LICENSE") = TxLicense.Text.Trim
    rwPhys.Item("PROVCODEID") = TxClaimProvCode.Text.Trim
    rwPhys.Item("PROVUPIN") = TxUPIN.Text.Trim
    rwPhys.Item("PROVIDER") = True
    ' INACTIVE is written only when the row's table has the column and the checkbox exists.
    If rwPhys.Table.Columns.Contains("INACTIVE") AndAlso ChInactive IsNot Nothing Then
      rwPhys.Item("INACTIVE") = ChInactive.Checked
    End If
    rwPhys.Item("IDFACILITY") = CmFacility.Value
    rwPhys.Item("CITY") = TxCity.Text.Trim
    rwPhys.Item("ADDRESS1") = TxAddress1.Text.Trim
    rwPhys.Item("ADDRESS2") = TxAddress2.Text.Trim
    rwPhys.Item("IDSTATE") = CmStates.Value
    rwPhys.Item("ZIP") = TxZip.Text.Trim
    rwPhys.Item("ZIPEXT") = TxZip.TextExt
    rwPhys.Item("PHONE") = TxPhone.Value
    rwPhys.Item("FAX") = TxFax.Text
    rwPhys.Item("CELL") = TxCell.Text
    rwPhys.Item("RATE") = TxRate.Value
    rwPhys.Item("PERCENT") = TxPercent.Value

    If RbSSN.Checked Then
      rwPhys.Item("TAXISSSN") = True
    Else
      rwPhys.Item("TAXISSSN") = False
    End If

    rwPhys.Item("PROVNPI") = TxProvNPI.Text.Trim
    rwPhys.Item("BILLNPI") = TxBillNPI.Text.Trim
    rwPhys.Item("NAME33") = TxName33.Text.Trim
    rwPhys.Item("TAXONOMY") = TxTaxonomy.Text.Trim
    rwPhys.Item("ISCOMPANY") = ChCompany.Checked
    rwPhys.Item("COMPANYNAM") = TxCompany.Text.Trim

    If CmEnity.SelectedIndex = 0 Then ' Person
      rwPhys.Item("IDENITY") = Main.C_ID_PERSON
    Else
      rwPhys.Item("IDENITY") = Main.C_ID_NONPERSON
    End If
    rwPhys.Item("SITEID") = TxSiteId.Text.Trim
    rwPhys.Item("COMMERCID") = TxCommercial.Text.Trim
    rwPhys.Item("IDPHYSSPEC") = CmPhysSpecialty.Value
    rwPhys.Item("IDSERVTP") = CmServTp.Value
    rwPhys.Item("PADDRESS") = TxPAddress.Text.Trim
    rwPhys.Item("PCITY") = TxPCity.Text.Trim
    rwPhys.Item("PIDSTATE") = CmPStates.Value
    rwPhys.Item("PZIP") = TxPZip.Text.Trim
    rwPhys.Item("PZIPEXT") = TxPZip.TextExt.Trim
    rwPhys.Item("P2ADDRESS") = TxP2Address.Text.Trim
    rwPhys.Item("P2CITY") = TxP2City.Text.Trim
    rwPhys.Item("P2IDSTATE") = CmP2States.Value
    rwPhys.Item("P2ZIP") = TxP2ZipCode.Text.Trim
    rwPhys.Item("P2ZIPEXT") = TxP2ZipCode.TextExt.Trim
    rwPhys.Item("CLIAID") = TxCliaId.Text.Trim
    rwPhys.Item("BILLTAX") = TxBillTaxonomy.Text.Trim
    rwPhys.Item("ISAPI") = ChIsAPI.Checked

    ' Excludes the provider's own ID, so re-saving an unchanged code is not treated as a
    ' duplicate.
    If Main.DM.Phys.ValueIsNotUnique("CODE", Trim(TxCode.Text), CInt(rwPhys.Item("ID"))) Then
      MsgBox("Code " & Trim(TxCode.Text) & "  already exist, please enter another", Main.CStl(MsgBoxStyle.Exclamation), "Save New Provider")
      Return False
    End If

    ' SavePhysIds must run after this line. For a new provider, CurID only becomes the real id
    ' here, and the PHYSIDS rows are keyed by it.
    CurID = Main.DM.Phys.SaveRowById(rwPhys, CurID)
    SavePhysIds()

    ' Only a new provider is passed to AddUserProv together with the current user id.
    If Mode = Main.C_NEW Then
      Main.DM.AddUserProv(Main.IdUser, CurID)
      Main.RF.RefreshData(Main.RF.C_Providers + Main.RF.C_Users, 1)
    Else
      Main.RF.RefreshData(Main.RF.C_Providers, 0)
    End If
    Main.RF.RefreshData(Main.RF.C_Providers, 1)
    Return True
  End Function

  ''' <summary>
  ''' Reads the stored value, not the checkbox. WarnIfProviderInactiveWithOpenClaims uses this
  ''' difference to detect a change from active to inactive.
  ''' </summary>
  Private Function GetProviderInactiveValue() As Boolean
    If rwPhys Is Nothing OrElse Not rwPhys.Table.Columns.Contains("INACTIVE") OrElse IsDBNull(rwPhys.Item("INACTIVE")) Then Return False
    Return CBool(rwPhys.Item("INACTIVE"))
  End Function

  Private Sub WarnIfProviderInactiveWithOpenClaims()
    ' The notice appears only for an existing provider whose checkbox is now checked while the
    ' stored value is still active. It runs before SaveData writes INACTIVE, so the stored value
    ' is still the old one.
    If CurID <= 0 OrElse ChInactive Is Nothing OrElse Not ChInactive.Checked OrElse GetProviderInactiveValue() Then Return
    ' A claim counts when this provider is its rendering, service or ordering provider and it is
    ' either unpaid or carries a balance. For example, PAID 1 with BALANCE 0 is closed, while PAID
    ' 1 with BALANCE 25 is open.
    Dim openClaimCount As Integer = Main.DM.GetDataFieldInt("SELECT COUNT(*) FROM CLAIMS WHERE (IDRENDPROV = " & CurID.ToString & " OR IDSVPROV = " & CurID.ToString & " OR IDORDPROV = " & CurID.ToString & ") AND (IFNULL(PAID,0) = 0 OR IFNULL(BALANCE,0) <> 0)")
    If openClaimCount > 0 Then
      MsgBox("This provider has open claims. Marking the provider inactive will remove them from lookup lists for future work but will not affect existing claims or historical reports.", Main.CStl(MsgBoxStyle.Information), "Inactive Provider")
    End If
  End Sub

  ''' <summary>
  ''' Steps run in a fixed order. A non-numeric claim provider code fails at once. Next, all empty
  ''' required fields are collected into one message. Only when none are missing do the Site ID
  ''' notice and the P.O. Box check run.
  ''' </summary>
  Private Function ValidateData() As Boolean
    Dim sFields As String = ""
    Dim s As String

    If TxClaimProvCode.Text.Trim <> "" And Not IsNumeric(TxClaimProvCode.Text) Then
      MessageBox.Show("Claim Provider Code can only be numeric value!", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      TxClaimProvCode.Focus()
      Return False
    End If

    If TxLastName.Text.Trim.Length = 0 Then
      s = "Last Name"
      AddErrorField(sFields, s)
    End If
    If TxFirstName.Text.Trim.Length = 0 Then
      s = "First Name"
      AddErrorField(sFields, s)
    End If

    If TxAddress1.Text.Trim.Length = 0 Then
      s = "Address"
      AddErrorField(sFields, s)
    End If
    If TxZip.Text.Trim.Length = 0 Then
      s = "Zip Code"
      AddErrorField(sFields, s)
    End If
    If TxCity.Text.Trim.Length = 0 Then
      s = "City"
      AddErrorField(sFields, s)
    End If
    ' A State value of 0 means no state is selected.
    If CmStates.Value = 0 Then
      s = "State"
      AddErrorField(sFields, s)
    End If

    If sFields.Length > 0 Then
      MessageBox.Show("You left following fields empty: " & sFields & "." & vbCr & " Please fill them in before saving provider data.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Return False
    Else
      ' Non-blocking: the warning appears but validation continues.
      If PrevTxSiteId.Trim = "" And TxSiteId.Text.Trim <> "" Then
        MessageBox.Show("The provider’s Site ID # goes in loop 2010BB, make sure your clearinghouse requires this segment," & vbCr & "otherwise your electronic file may get rejected.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      End If
      If TxPAddress.Text.Trim.Length > 0 Then
        ' The match ignores case. "Po Box 12" passes, while "P O Box 12" and "Box 12" fail, and
        ' the focus moves to the field.
        If (Not (TxPAddress.Text.ToUpper.Contains("P.O. BOX") Or TxPAddress.Text.ToUpper.Contains("PO BOX"))) Then
          MsgBox("PayTo Address can only be a P.O. Box")
          TxPAddress.Focus()
          Return False
        End If
      End If
      Return True
    End If
  End Function

  ''' <summary>
  ''' Joins names with ", ". Checking Last Name and First Name while both are empty gives "Last
  ''' Name, First Name". Only appended names are trimmed.
  ''' </summary>
  Private Sub AddErrorField(ByRef sMessage As String, ByRef sAdd As String)
    If sMessage.Length = 0 Then
      sMessage = sAdd
    Else
      sMessage = sMessage & ", " & sAdd.Trim
    End If
  End Sub

  ''' <summary>
  ''' Merges the two foreign keys into one grid value. IDINSUR 12 becomes type 12 with ISINSUR 1.
  ''' IDINSUR 0 with IDTYPE 4 becomes type 4 with ISINSUR 0. SavePhysIds splits them back.
  ''' </summary>
  Private Sub LoadPhysIds()
    dvPhysIDs = Main.DM.GetData("select * from PHYSIDS where IDPHYS=" & CurID.ToString)
    dvPhysIDs.Table.Columns.Add("_IDPHIDTYPE", GetType(Integer))
    dvPhysIDs.Table.Columns.Add("ISINSUR", GetType(Integer))
    For Each nrP As DataRow In dvPhysIDs.Table.Rows
      If CInt(nrP.Item("IDINSUR")) > 0 Then
        nrP.Item("_IDPHIDTYPE") = nrP.Item("IDINSUR")
        nrP.Item("ISINSUR") = 1
      Else
        nrP.Item("_IDPHIDTYPE") = nrP.Item("IDTYPE")
        nrP.Item("ISINSUR") = 0
      End If
    Next
  End Sub

  ''' <summary>
  ''' Reads every PHYSADDRESS row, not just this provider's, and adds an integer IDPHYSADDR column
  ''' to the table.
  ''' </summary>
  Private Sub LoadPhysAddress()
    dvPhysAddress = Main.DM.GetData("select * from PHYSADDRESS")
    dvPhysAddress.Table.Columns.Add("IDPHYSADDR", GetType(Integer))
    For Each nrP As DataRow In dvPhysAddress.Table.Rows
      nrP.Item("IDPHYSADDR") = nrP.Item("IDPHYSADDR")
    Next
  End Sub

  ''' <summary>
  ''' Replaces the provider's PHYSIDS rows as a whole: delete all, then insert one row per typed
  ''' grid row, each with a new id.
  ''' </summary>
  Private Sub SavePhysIds()
    Main.DM.Execute("delete from PHYSIDS where IDPHYS=" & CurID.ToString)
    If dvPhysIDs.Table.Rows.Count >= 1 Then
      For Each nrP As DataRow In dvPhysIDs.Table.Rows
        Dim nId As Integer = Main.PK.GetNewId()
        Dim nMethod As Integer = CInt(nrP.Item("_IDPHIDTYPE"))
        ' Rows still at type 0, such as an untouched added row, are skipped.
        If nMethod = 0 Then Continue For
        Dim nInsur As Integer
        ' Reverses LoadPhysIds. Through the insert's column order, ISINSUR 1 stores the type in
        ' IDINSUR with IDTYPE 0. Otherwise it stores IDINSUR 0 and the type in IDTYPE. For
        ' example, type 12 with ISINSUR 1 is written as IDINSUR 12 and IDTYPE 0.
        If CInt(nrP.Item("ISINSUR")) = 1 Then
          nInsur = 0
        Else
          nInsur = nMethod
          nMethod = 0
        End If
        ' The text codes go through MySqlHelper.EscapeString because they are placed inside quoted
        ' literals. IDPHYSADDR is inserted unquoted as a number.
        Dim s31 As String = MySqlHelper.EscapeString(CStr(nrP.Item("CODE31")))
        Dim s33 As String = MySqlHelper.EscapeString(CStr(nrP.Item("CODE33")))
        Dim s24K As String = MySqlHelper.EscapeString(CStr(nrP.Item("CODE24K")))
        Dim s33B As String = MySqlHelper.EscapeString(CStr(nrP.Item("CODEEREF")))
        Dim s33A As String = MySqlHelper.EscapeString(CStr(nrP.Item("CODE33ANPI")))
        Dim sPhysAddress As String = CStr(nrP.Item("IDPHYSADDR"))
        Dim sTaxId As String = MySqlHelper.EscapeString(CStr(nrP.Item("TAXID")))
        Main.DM.Execute("insert into PHYSIDS (ID,IDPHYS,IDINSUR,IDTYPE,CODE31,CODE33,CODE24K,CODEEREF, CODE33ANPI, IDPHYSADDR,TAXID) values (" & nId.ToString & "," & CurID.ToString & "," & nMethod.ToString & "," & nInsur.ToString & ",'" & s31 & "','" & s33 & "','" & s24K & "','" & s33B & "','" & s33A & "'," & sPhysAddress.ToString & ",'" & sTaxId & "')")
      Next
    End If
  End Sub

  Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    RePos()
  End Sub

  ''' <summary>
  ''' Once the flat buttons exist, they sit 16 pixels from the bottom-right corner with an 8-pixel
  ''' gap. At width 680, Cancel lands at x 599 (680 - 65 - 16) and Save at x 516 (599 - 75 - 8). The
  ''' else branch covers resizes that happen before styling.
  ''' </summary>
  Public Overrides Sub RePos()
    SuspendLayout()
    Dim nTop As Integer = ClientSize.Height - BtCancel.Height - 3
    If BtProviderModernSave IsNot Nothing Then
      BtProviderModernCancel.Left = ClientSize.Width - BtProviderModernCancel.Width - 16
      BtProviderModernCancel.Top = ClientSize.Height - BtProviderModernCancel.Height - 16
      BtProviderModernSave.Left = BtProviderModernCancel.Left - BtProviderModernSave.Width - 8
      BtProviderModernSave.Top = BtProviderModernCancel.Top
    Else
      BtSave.Left = ClientSize.Width - BtCancel.Width - BtSave.Width - 10
      BtSave.Top = nTop
      BtCancel.Left = ClientSize.Width - BtCancel.Width - 5
      BtCancel.Top = nTop
    End If

    If IsGridFilled Then Grid1.ResizeColumns()
    ResumeLayout(False)
  End Sub
  Private Sub FormHandleDestroyed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
    Main.RF.Close(Me)
  End Sub
  ''' <summary>
  ''' Rechecks rights and the company field's enabled state, then shows the company name field only
  ''' while the box is checked.
  ''' </summary>
  Private Sub ChCompany_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChCompany.CheckedChanged
    SetControls()
    TxCompany.Visible = ChCompany.Checked
  End Sub

  Private Sub TxZip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxZip.Load

  End Sub


  '**********************************************************************************
  '***************************** GRID CONTROLS **************************************
  '**********************************************************************************
  Protected Class MyCmbPhysIDType
    Inherits spCmbPhysIDType
    ''' <summary>
    ''' Same view and grid as the form's dvData_PhysIds, so validation sees rows added or deleted
    ''' through BtAdd and BtDelete.
    ''' </summary>
    Dim dvData As DataView
    Dim Grid1Loc As System.Windows.Forms.DataGrid

    Public Sub New(ByRef dv As DataView, ByRef gr As bsDataGrid)
      dvData = dv : Grid1Loc = gr
    End Sub
    'Return validated id
    Protected Overrides Function Valid(ByVal index As Integer, ByRef id As Integer) As Integer
      Dim i As Integer
      Dim n As Integer
      ' A type may appear only once in the grid. Every row except the current one is compared on
      ' _IDPHIDTYPE and ISINSUR (of the first item with that id, where the choice lands), so an
      ' insurance and a type with the same id differ. With rows typed 3 and 5, choosing 5 on the
      ' first row shows the warning and returns C_ID_INVALID.
      If MyBase.Valid(index, id) = Main.C_ID_INVALID Then Return Main.C_ID_INVALID
      n = dvData.Count - 1
      For i = 0 To n
        If i <> Grid1Loc.CurrentRowIndex Then
          If CInt(dvData(i)("_IDPHIDTYPE")) = id AndAlso CInt(dvData(i)("ISINSUR")) = CInt(ItemsCol5(GetIndexById(id))) Then
            MessageBox.Show(GetTextById(id).Trim & " type is already present.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Main.C_ID_INVALID
          End If
        End If
      Next
      Return id
    End Function

    ''' <summary>
    ''' With AllowAddItem on, index 2 is not applied to the row. The combo is reset to index 0
    ''' instead. Any other choice copies that item's ItemsCol5 flag into the current row's ISINSUR,
    ''' which SavePhysIds uses to decide between IDINSUR and IDTYPE.
    ''' </summary>
    Private Sub MyCmbPhysIDType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SelectedIndexChanged
      If Me.SelectedIndex > -1 And Grid1Loc.CurrentRowIndex > -1 Then
        If SelectedIndex = 2 And AllowAddItem Then
          SelectedIndex = 0
          Return
        End If
        dvData(Grid1Loc.CurrentRowIndex).Row.Item("ISINSUR") = CInt(ItemsCol5(SelectedIndex))
      End If
    End Sub

  End Class 'MyCmbPhysIDType


  Protected Class MyCmbPhysAddress
    Inherits spCmbPhysAddress
    Dim dvData As DataView
    Dim Grid1Loc As System.Windows.Forms.DataGrid
    Private Tip As New System.Windows.Forms.ToolTip
    Public IsLoaded As Boolean = False

    Public Sub New(ByRef dv As DataView, ByRef gr As bsDataGrid)
      dvData = dv : Grid1Loc = gr
    End Sub
    'Return validated id
    Protected Overrides Function Valid(ByVal index As Integer, ByRef id As Integer) As Integer
      ' Adds nothing to the base check. A valid id is returned unchanged.
      If MyBase.Valid(index, id) = Main.C_ID_INVALID Then Return Main.C_ID_INVALID
      Return id
    End Function

    ''' <summary>
    ''' Index 2 with AllowAddItem is reset to 0, as in MyCmbPhysIDType. Any other choice sets the
    ''' combo's tooltip from the current row's IDPHYSADDR.
    ''' </summary>
    Private Sub MyCmbPhysAddress_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SelectedIndexChanged
      If Me.SelectedIndex > -1 And Grid1Loc.CurrentRowIndex > -1 Then
        If SelectedIndex = 2 And AllowAddItem Then
          SelectedIndex = 0
          Return
        End If
        Dim str As String
        Dim sId As Integer = 0
        sId = CInt(dvData(Grid1Loc.CurrentRowIndex).Row.Item("IDPHYSADDR"))
        str = GetToolTipForAddress(sId)
        Tip.SetToolTip(Me, str.Trim)
      End If
    End Sub

    ''' <summary>
    ''' Opens the alternate-address editor for a new address. On OK the list is reloaded and the
    ''' function returns its default of 0. On cancel it returns -1. The dialog is disposed in both
    ''' cases.
    ''' </summary>
    Protected Overrides Function OnAddItemSelected() As Integer
      Dim fr As New FrProviderAlternateAddress(Main.C_NEW, 0)
      If fr.ShowDialog() = DialogResult.OK Then
        ReloadData()
      Else
        OnAddItemSelected = -1
      End If
      fr.Dispose()
    End Function
    ''' <summary>
    ''' Returns the Box 33 name and two address lines, each on its own line. An unknown id returns
    ''' an empty string, so the tooltip is cleared.
    ''' </summary>
    Private Function GetToolTipForAddress(ByVal nId As Integer) As String
      Dim r As DataRow
      Dim str As String = ""
      r = Main.DM.PhysAddress.GetRowById(nId)
      If r Is Nothing Then Return str
      str = r.Item("NAME33").ToString.Trim & vbCrLf & r.Item("ADDRESS1").ToString.Trim & vbCrLf & r.Item("ADDRESS2").ToString.Trim
      Return str
    End Function
  End Class 'MyCmbPhysAddress
  '**********************************************************************************
  '**********************************************************************************
  '**********************************************************************************
End Class
