' Restyles the patient edit form's tab pages (demographics, insurance, files and defaults) into
' flat, white, single-surface layouts. Each Configure method hides the old group-box frames and,
' where it needs to, moves their fields directly onto the tab page. It creates bold section
' headings and one-pixel divider panels the first time, then gives the field labels small bold
' captions. Each Configure method sets its own flag at the end and returns early once that flag is
' set, so repeat calls do nothing. LayoutDemographicWorkspace positions the demographic controls
' and depends on ConfigureDemographicWorkspace having run first, because it places the headings
' and dividers that method creates.
Imports MySql.Data.MySqlClient
Imports ExtDll.Utils

Partial Public Class FrPatientEdit
    Inherits bsFormRf

    ''' <summary>
    ''' Turns the defaults tab into one scrolling page: it hides the ICD tab and four group boxes,
    ''' then moves their fields onto TabPage5. Runs its body once; the flag is set only after every
    ''' step has finished.
    ''' </summary>
    Private Sub ConfigureDefaultsWorkspace()
        If IsDefaultsWorkspaceConfigured Then Return

        TabPage5.BackColor = Color.White
        TabPage5.Padding = New Padding(0)
        TabPage5.AutoScroll = True

        ' Checked so that running the body again, after a failure before the flag was set, does
        ' not try to remove a tab that is already gone.
        If TabControl1.TabPages.Contains(TbICD) Then
            TabControl1.TabPages.Remove(TbICD)
        End If

        BsGroupBox3.Visible = False
        BsGroupBox4.Visible = False
        GroupBox1.Visible = False
        GroupBox2.Visible = False
        BtICD9Converter.Visible = False

        ' All eight heading and divider controls are created together, so testing one of them for
        ' Nothing tells whether any have been created yet. This keeps a rerun from adding
        ' duplicate headings to the page.
        If LbDefSectionClinical Is Nothing Then
            LbDefSectionClinical = New Label()
            LbDefSectionAuthorization = New Label()
            LbDefSectionIcd10 = New Label()
            LbDefSectionCharges = New Label()
            PnDefDividerClinical = New Panel()
            PnDefDividerAuthorization = New Panel()
            PnDefDividerIcd10 = New Panel()
            PnDefDividerCharges = New Panel()

            For Each lb As Label In New Label() {LbDefSectionClinical, LbDefSectionAuthorization, LbDefSectionIcd10, LbDefSectionCharges}
                lb.AutoSize = True
                lb.Font = New Font("Segoe UI", 10.5F, FontStyle.Bold)
                lb.ForeColor = Color.FromArgb(28, 45, 74)
                TabPage5.Controls.Add(lb)
                lb.BringToFront()
            Next

            ' Dividers get only a colour here; their size and position are left to layout code.
            For Each pn As Panel In New Panel() {PnDefDividerClinical, PnDefDividerAuthorization, PnDefDividerIcd10, PnDefDividerCharges}
                pn.BackColor = Color.FromArgb(226, 233, 242)
                TabPage5.Controls.Add(pn)
                pn.BringToFront()
            Next
        End If

        ' Captions are set outside the creation block, so they are applied even when the controls
        ' already exist.
        LbDefSectionClinical.Text = "CONDITION & CLINICAL INFO"
        LbDefSectionAuthorization.Text = "AUTHORIZATION & PROVIDER"
        LbDefSectionIcd10.Text = "ICD-10 DEFAULT DIAGNOSIS CODES"
        LbDefSectionCharges.Text = "CHARGES"

        ' Restyles the field captions to the small grey-blue bold style used on every workspace.
        ' Turning off AutoSize means each label keeps whatever size layout code gives it instead
        ' of shrinking to its text.
        For Each lb As Label In New Label() {Label10, Label22, Label8, LbDate, Label37, Label9, Label12, BsLabel40, Label14, Label13, LbPriorAut, LbSupPhys, LbBox19, Label11, Label36}
            lb.Font = New Font("Segoe UI", 8.0F, FontStyle.Bold)
            lb.ForeColor = Color.FromArgb(99, 115, 144)
            lb.AutoSize = False
        Next

        Label10.Text = "CONDITION RELATED TO"
        Label22.Text = "PATIENT RECORD #"
        Label8.Text = "WHICH STATE"
        LbDate.Text = "DATE"
        Label37.Text = "CASUALITY #"
        Label9.Text = "DATE LAST SEEN"
        Label12.Text = "CURRENT ILLNESS"
        BsLabel40.Text = "QUALIFIER"
        Label14.Text = "RECALL DATE"
        Label13.Text = "RECALL NOTE"
        LbPriorAut.Text = "PRIOR AUTHORIZATION"
        LbSupPhys.Text = "SUPERVISING PHYSICIAN"
        LbBox19.Text = "BOX 19"
        Label11.Text = "HEIGHT (IN)"
        Label36.Text = "WEIGHT (LBS)"

        ' Parallel arrays matched by index: Label24 gets "CODE A", Label26 gets "CODE B", and so
        ' on up to Label31 with "CODE L". Both arrays must keep the same length (12), or the loop
        ' indexes past the end of icdNames.
        Dim lbIcd As Label() = {Label24, Label26, Label28, Label29, Label27, Label25, Label30, Label32, Label34, Label35, Label33, Label31}
        Dim icdNames As String() = {"CODE A", "CODE B", "CODE C", "CODE D", "CODE E", "CODE F", "CODE G", "CODE H", "CODE I", "CODE J", "CODE K", "CODE L"}
        For a = 0 To lbIcd.Length - 1
            lbIcd(a).Font = New Font("Segoe UI", 8.0F, FontStyle.Bold)
            lbIcd(a).ForeColor = Color.FromArgb(99, 115, 144)
            lbIcd(a).AutoSize = False
            lbIcd(a).Text = icdNames(a)
            lbIcd(a).TextAlign = ContentAlignment.MiddleLeft
        Next

        Label23.Visible = False

        ' Lists both fields and captions, since both lived inside the group boxes that were just
        ' hidden. A child of a hidden container is not shown, so leaving any of them there would
        ' make it disappear.
        For Each ctrl As Control In New Control() {CmCondition, TxMedicalRecordNo, CmStates, TxLocDate, TxCasualityNumber, TxLastseen, TxCurIllness,
                          CmCurrentIllnessQualifier, TxRecall, TxRecallNote, CmPriorAut, CmOtherProvider,
                          TxBox19, TxHeight, TxWeight, ChChargeIntRate, ChChargeFilingFee,
                          Label10, Label22, Label8, LbDate, Label37, Label9, Label12, BsLabel40, Label14, Label13,
                          LbPriorAut, LbSupPhys, LbBox19, Label11, Label36,
                          CmDiagnosA, CmDiagnosB, CmDiagnosC, CmDiagnosD, CmDiagnosE, CmDiagnosF,
                          CmDiagnosG, CmDiagnosH, CmDiagnosI, CmDiagnosJ, CmDiagnosK, CmDiagnosL,
                          Label24, Label26, Label28, Label29, Label27, Label25, Label30, Label32, Label34, Label35, Label33, Label31}

            ' Only controls whose parent is one of the three hidden boxes are moved. A control
            ' already on the page, or under any other parent, stays where it is. A moved control
            ' keeps its Location numbers, which are now measured from TabPage5's client area.
            If ctrl.Parent Is BsGroupBox3 Then
                BsGroupBox3.Controls.Remove(ctrl)
                TabPage5.Controls.Add(ctrl)
            ElseIf ctrl.Parent Is BsGroupBox4 Then
                BsGroupBox4.Controls.Remove(ctrl)
                TabPage5.Controls.Add(ctrl)
            ElseIf ctrl.Parent Is GroupBox2 Then
                GroupBox2.Controls.Remove(ctrl)
                TabPage5.Controls.Add(ctrl)
            End If

            ' Runs for every listed control, moved or not, so each one sits above the newly added
            ' headings and dividers in z-order.
            ctrl.BringToFront()
        Next

        IsDefaultsWorkspaceConfigured = True
    End Sub

    ''' <summary>
    ''' Does the same for the insurance tab: hides two frames, adds four headings with dividers, and
    ''' recaptions the guarantor, address and pay-group labels. Unlike the other workspaces, it
    ''' moves no controls between parents.
    ''' </summary>
    Private Sub ConfigureInsuranceWorkspace()
        If IsInsuranceWorkspaceConfigured Then Return

        TabPage2.BackColor = Color.White
        TabPage2.Padding = New Padding(0)

        BxTab12.Visible = False
        BxTab22.Visible = False

        ' Same one-time creation pattern as the defaults tab. LbInsSectionPlans stands for all
        ' eight new controls.
        If LbInsSectionPlans Is Nothing Then
            LbInsSectionPlans = New Label()
            LbInsSectionGuarantor = New Label()
            LbInsSectionAddress = New Label()
            LbInsSectionPayGroup = New Label()
            PnInsDividerPlans = New Panel()
            PnInsDividerGuarantor = New Panel()
            PnInsDividerAddress = New Panel()
            PnInsDividerPayGroup = New Panel()

            For Each lb As Label In New Label() {LbInsSectionPlans, LbInsSectionGuarantor, LbInsSectionAddress, LbInsSectionPayGroup}
                lb.AutoSize = True
                lb.Font = New Font("Segoe UI", 10.5F, FontStyle.Bold)
                lb.ForeColor = Color.FromArgb(28, 45, 74)
                TabPage2.Controls.Add(lb)
                lb.BringToFront()
            Next

            For Each pn As Panel In New Panel() {PnInsDividerPlans, PnInsDividerGuarantor, PnInsDividerAddress, PnInsDividerPayGroup}
                pn.BackColor = Color.FromArgb(226, 233, 242)
                TabPage2.Controls.Add(pn)
                pn.BringToFront()
            Next
        End If

        LbInsSectionPlans.Text = "INSURANCE PLANS"
        LbInsSectionGuarantor.Text = "GUARANTOR"
        LbInsSectionAddress.Text = "ADDRESS"
        LbInsSectionPayGroup.Text = "PAY GROUP"

        For Each lb As Label In New Label() {Label6, Label7, LbGrMn, Label1, Label2, Label3, Label4, Label5, BsLabel18, BsLabel19, BsLabel1}
            lb.Font = New Font("Segoe UI", 8.0F, FontStyle.Bold)
            lb.ForeColor = Color.FromArgb(99, 115, 144)
            lb.AutoSize = False
        Next

        Label6.Text = "LAST NAME / COMPANY"
        Label7.Text = "FIRST NAME"
        LbGrMn.Text = "MI"
        Label1.Text = "ADDRESS 1"
        Label2.Text = "ADDRESS 2"
        Label3.Text = "ZIP"
        Label4.Text = "CITY"
        Label5.Text = "STATE"
        BsLabel18.Text = "COUNTRY"
        BsLabel1.Text = "PAYMENT TYPE"
        BsLabel19.Text = "PAY GROUP"

        ' Hidden because the radio buttons below carry their own captions ("Patient is Guarantor"
        ' / "Other Guarantor"), which replace this label.
        LbGuarantor.Visible = False

        RbGrNo.Text = "Patient is Guarantor"
        RbGrYes.Text = "Other Guarantor"
        RbInsuranceYes.Text = "Insurance"
        RbInsuranceNo.Text = "Patient Pay"

        IsInsuranceWorkspaceConfigured = True
    End Sub

    ''' <summary>
    ''' Flattens the files tab with two headings, hides its frame and splitter box, and gives the
    ''' note box a single-line border, since it no longer sits inside a frame.
    ''' </summary>
    Private Sub ConfigureFilesWorkspace()
        If IsFilesWorkspaceConfigured Then Return

        TabPage3.BackColor = Color.White
        TabPage3.Padding = New Padding(0)

        BxTab31.Visible = False
        SpBox1.Visible = False

        ' Creates two headings and two dividers once; LbFilesSectionNotes is the marker for the
        ' whole set.
        If LbFilesSectionNotes Is Nothing Then
            LbFilesSectionNotes = New Label()
            LbFilesSectionDocs = New Label()
            PnFilesDividerNotes = New Panel()
            PnFilesDividerDocs = New Panel()

            For Each lb As Label In New Label() {LbFilesSectionNotes, LbFilesSectionDocs}
                lb.AutoSize = True
                lb.Font = New Font("Segoe UI", 10.5F, FontStyle.Bold)
                lb.ForeColor = Color.FromArgb(28, 45, 74)
                TabPage3.Controls.Add(lb)
                lb.BringToFront()
            Next

            For Each pn As Panel In New Panel() {PnFilesDividerNotes, PnFilesDividerDocs}
                pn.BackColor = Color.FromArgb(226, 233, 242)
                TabPage3.Controls.Add(pn)
                pn.BringToFront()
            Next
        End If

        LbFilesSectionNotes.Text = "PATIENT NOTES"
        LbFilesSectionDocs.Text = "DOCUMENTS"

        BsLabel2.Visible = False
        TxNote.BorderStyle = BorderStyle.FixedSingle

        IsFilesWorkspaceConfigured = True
    End Sub

    ''' <summary>
    ''' Prepares the demographic tab: pulls the identity and emergency fields onto TabPage1 and adds
    ''' three headings plus two extra captions. It then restyles the captions and sets a fixed Tab
    ''' order. It must run before LayoutDemographicWorkspace, which returns early until this
    ''' method's flag is set.
    ''' </summary>
    Private Sub ConfigureDemographicWorkspace()
        If IsDemographicWorkspaceConfigured Then Return

        TabPage1.BackColor = Color.White
        TabPage1.Padding = New Padding(0)
        TabPage1.AutoScroll = True

        BxTab11.Visible = False
        BxTab21.Visible = False
        BtHL7.Visible = False
        LbRelation.Visible = False
        TxConRel.Visible = False

        ' TxPan's parent is the marker for all twelve identity controls. If TxPan is already on
        ' TabPage1, the whole group is assumed moved and is skipped.
        If TxPan.Parent IsNot TabPage1 Then
            For Each ctrl As Control In New Control() {TxPan, LbPAN, CmPatGroup, LbGroup, TxDate, LbEntryDate,
                              TxLastName, LbLastName, TxFirstName, LbFirstName, TxMiddleName, LbMn}
                ' Each control is detached from whatever parent holds it before being added to the
                ' page, which avoids depending on which container it started in.
                If ctrl.Parent IsNot Nothing Then ctrl.Parent.Controls.Remove(ctrl)
                TabPage1.Controls.Add(ctrl)
                ctrl.BringToFront()
            Next
        End If

        ' TxEmergencyContact's parent is the marker for the emergency trio. Unlike the loop above,
        ' these are removed from BsGroupBox2 specifically and are not brought to front.
        If TxEmergencyContact.Parent IsNot TabPage1 Then
            BsGroupBox2.Controls.Remove(TxEmergencyContact)
            BsGroupBox2.Controls.Remove(TxEmergencyPhone)
            BsGroupBox2.Controls.Remove(BsLabel5)
            TabPage1.Controls.Add(TxEmergencyContact)
            TabPage1.Controls.Add(TxEmergencyPhone)
            TabPage1.Controls.Add(BsLabel5)
        End If

        ' Besides the headings and dividers, this creates two field captions (emergency phone,
        ' signature). They must exist before the styling loop below, which includes them and would
        ' fail on Nothing.
        If LbDemoSectionContact Is Nothing Then
            LbDemoSectionContact = New Label()
            LbDemoSectionPersonal = New Label()
            LbDemoSectionProvider = New Label()
            PnDemoDividerContact = New Panel()
            PnDemoDividerPersonal = New Panel()
            PnDemoDividerProvider = New Panel()
            LbDemoEmergencyPhone = New Label()
            LbDemoSignature = New Label()

            ' Demographic headings use a slightly larger font (11pt) and a darker colour than the
            ' headings on the other workspaces.
            For Each lb As Label In New Label() {LbDemoSectionContact, LbDemoSectionPersonal, LbDemoSectionProvider}
                lb.AutoSize = True
                lb.Font = New Font("Segoe UI", 11.0F, FontStyle.Bold)
                lb.ForeColor = Color.FromArgb(36, 56, 89)
                TabPage1.Controls.Add(lb)
                lb.BringToFront()
            Next

            For Each pn As Panel In New Panel() {PnDemoDividerContact, PnDemoDividerPersonal, PnDemoDividerProvider}
                pn.BackColor = Color.FromArgb(226, 233, 242)
                TabPage1.Controls.Add(pn)
                pn.BringToFront()
            Next

            LbDemoSectionContact.Text = "CONTACT INFORMATION"
            LbDemoSectionPersonal.Text = "PERSONAL DETAILS"
            LbDemoSectionProvider.Text = "PROVIDER ASSIGNMENT"

            LbDemoEmergencyPhone.AutoSize = False
            LbDemoEmergencyPhone.Font = New Font("Segoe UI", 8.0F, FontStyle.Bold)
            LbDemoEmergencyPhone.ForeColor = Color.FromArgb(99, 115, 144)
            LbDemoEmergencyPhone.Text = "EMERGENCY PHONE"
            LbDemoEmergencyPhone.TextAlign = ContentAlignment.MiddleLeft
            TabPage1.Controls.Add(LbDemoEmergencyPhone)
            LbDemoEmergencyPhone.BringToFront()

            LbDemoSignature.AutoSize = False
            LbDemoSignature.Font = New Font("Segoe UI", 8.0F, FontStyle.Bold)
            LbDemoSignature.ForeColor = Color.FromArgb(99, 115, 144)
            LbDemoSignature.Text = "SIGNATURE ON FILE"
            LbDemoSignature.TextAlign = ContentAlignment.MiddleLeft
            TabPage1.Controls.Add(LbDemoSignature)
            LbDemoSignature.BringToFront()
        End If

        ' Styles existing captions together with the two labels created above, so every caption on
        ' the page shares the 8pt grey-blue bold look.
        For Each lb As Label In New Label() {LbAddress1, LbAddress2, LbCity, LbState, LbZip, LbPhone, LbHomePhone, LbWorkPhone,
                        LbEmergencyContact, BsLabel17, LbDOB, LbSex, LbSSN, LbMaritalStatus, LBEmploymentStatus,
                        Label18, LbReferring, BsLabel5, LbDemoEmergencyPhone, LbDemoSignature}
            lb.Font = New Font("Segoe UI", 8.0F, FontStyle.Bold)
            lb.ForeColor = Color.FromArgb(99, 115, 144)
            lb.AutoSize = False
        Next

        LbAddress1.Text = "ADDRESS LINE 1"
        LbAddress2.Text = "ADDRESS LINE 2"
        LbCity.Text = "CITY"
        LbState.Text = "STATE"
        LbZip.Text = "ZIP"
        LbPhone.Text = "CELL PHONE"
        LbHomePhone.Text = "HOME PHONE"
        LbWorkPhone.Text = "WORK PHONE"
        ' LbEmergencyContact is shown as "EMAIL"; the layout places it above TxContact, not above
        ' the emergency contact field.
        LbEmergencyContact.Text = "EMAIL"
        BsLabel17.Text = "COUNTRY"
        LbDOB.Text = "DATE OF BIRTH"
        LbSex.Text = "SEX"
        LbSSN.Text = "SSN"
        LbMaritalStatus.Text = "MARITAL STATUS"
        LBEmploymentStatus.Text = "EMPLOYMENT STATUS"
        Label18.Text = "PRIMARY PROVIDER"
        LbReferring.Text = "REFERRING PROVIDER"
        BsLabel5.Text = "EMERGENCY CONTACT"

        ' The e-mail button is hidden, and the two provider edit buttons are taken out of the Tab
        ' cycle, so Tab moves only between data fields.
        BtEmail.Visible = False
        BtEmail.TabStop = False
        BtProviderEdit.TabStop = False
        BtReferringEdit.TabStop = False

        ' Tab order runs 0–24 along the layout rows, left column before right, starting at last
        ' name. Patient group, entry date and the signature box come last (22–24), even though
        ' group and date sit on the top row of the page.
        TxLastName.TabIndex = 0
        TxFirstName.TabIndex = 1
        TxMiddleName.TabIndex = 2
        TxAddress1.TabIndex = 3
        TxAddress2.TabIndex = 4
        TxZipCode.TabIndex = 5
        TxCity.TabIndex = 6
        CmState.TabIndex = 7
        TxCountry.TabIndex = 8
        TxConPhone.TabIndex = 9
        TxPhone1.TabIndex = 10
        TxPhone2.TabIndex = 11
        TxContact.TabIndex = 12
        TxDOB.TabIndex = 13
        CmSex.TabIndex = 14
        TxSSN.TabIndex = 15
        CmMarital.TabIndex = 16
        CmEmpStatus.TabIndex = 17
        CmProvider.TabIndex = 18
        CmProvRef.TabIndex = 19
        TxEmergencyContact.TabIndex = 20
        TxEmergencyPhone.TabIndex = 21
        CmPatGroup.TabIndex = 22
        TxDate.TabIndex = 23
        ChSignature.TabIndex = 24

        IsDemographicWorkspaceConfigured = True
    End Sub

    ''' <summary>
    ''' Places every demographic control from fixed spacing constants and the current tab width. It
    ''' does nothing until ConfigureDemographicWorkspace has run, because that method creates the
    ''' headings and dividers used here.
    ''' </summary>
    Private Sub LayoutDemographicWorkspace()
        If Not IsDemographicWorkspaceConfigured Then Return

        ' Width is floored at 820 so columns never get narrower than they would be at 820 pixels.
        Dim availableWidth As Integer = Math.Max(820, TabPage1.ClientSize.Width)
        Dim leftMargin As Integer = 28
        Dim sectionTop As Integer = 22
        Dim rightInset As Integer = 28
        Dim labelHeight As Integer = 16
        Dim fieldHeight As Integer = 28
        Dim rowGap As Integer = 18
        Dim sectionGap As Integer = 34
        Dim columnGap As Integer = 20
        ' At the 820 floor: usableWidth = 820 − 28 − 28 = 764. twoColumnWidth = (764 − 20) / 2 =
        ' 372, so the right column starts at 28 + 372 + 20 = 420. CInt rounds halves to even, so
        ' an odd remainder can shift a column by a pixel.
        Dim usableWidth As Integer = availableWidth - leftMargin - rightInset
        Dim twoColumnWidth As Integer = CInt((usableWidth - columnGap) / 2)
        Dim twoColumnTwoStart As Integer = leftMargin + twoColumnWidth + columnGap
        Dim fieldGap As Integer = 14
        Dim SEX_W As Integer = CInt((twoColumnWidth - fieldGap) / 2)
        Dim ZIP_W As Integer = 132
        Dim CITY_W As Integer = Math.Max(90, twoColumnWidth - ZIP_W - fieldGap)
        Dim threeColumnGap As Integer = 18
        ' At 820: threeColumnWidth = CInt((764 − 36) / 3) = CInt(242.67) = 243. The second and
        ' third columns start at 28 + 243 + 18 = 289 and 289 + 243 + 18 = 550.
        Dim threeColumnWidth As Integer = CInt((usableWidth - (threeColumnGap * 2)) / 3)
        Dim threeColumnTwoStart As Integer = leftMargin + threeColumnWidth + threeColumnGap
        Dim threeColumnThreeStart As Integer = threeColumnTwoStart + threeColumnWidth + threeColumnGap

        ' The tip icon is anchored 23 pixels in from the computed width, so it tracks the right
        ' edge, or the 820 floor if the page is narrower.
        WorkflowTipHelper.AddTipIcon(TabPage1, "TipPatientDemo",
            New Point(availableWidth - 23, 4),
            "• Names are automatically capitalized as you type — no need to use Caps Lock." & vbCrLf &
            "• Use the Tab key to move through demographic fields. Press Enter at any time to open the Add Insurance screen." & vbCrLf &
            "• Enter a ZIP code to automatically fill in the city and state using the ZIP code database.", ToolTip)

        LbPAN.Location = New Point(leftMargin, sectionTop)
        LbPAN.Size = New Size(threeColumnWidth, labelHeight)
        LbGroup.Location = New Point(threeColumnTwoStart, sectionTop)
        LbGroup.Size = New Size(threeColumnWidth, labelHeight)
        LbEntryDate.Location = New Point(threeColumnThreeStart, sectionTop)
        LbEntryDate.Size = New Size(threeColumnWidth, labelHeight)
        ' Each row steps down by a 16-pixel caption, a 6-pixel gap, a 28-pixel field and an
        ' 18-pixel row gap, so 68 pixels per row. The first rows put captions at 22 and fields at
        ' 44.
        sectionTop += labelHeight + 6
        TxPan.Location = New Point(leftMargin, sectionTop)
        TxPan.Size = New Size(threeColumnWidth, fieldHeight)
        CmPatGroup.Location = New Point(threeColumnTwoStart, sectionTop)
        CmPatGroup.Size = New Size(threeColumnWidth, 30)
        TxDate.Location = New Point(threeColumnThreeStart, sectionTop)
        TxDate.Size = New Size(threeColumnWidth, fieldHeight)
        sectionTop += fieldHeight + rowGap

        LbLastName.Location = New Point(leftMargin, sectionTop)
        LbLastName.Size = New Size(threeColumnWidth, labelHeight)
        LbFirstName.Location = New Point(threeColumnTwoStart, sectionTop)
        LbFirstName.Size = New Size(threeColumnWidth, labelHeight)
        LbMn.Location = New Point(threeColumnThreeStart, sectionTop)
        LbMn.Size = New Size(threeColumnWidth, labelHeight)
        sectionTop += labelHeight + 6
        TxLastName.Location = New Point(leftMargin, sectionTop)
        TxLastName.Size = New Size(threeColumnWidth, fieldHeight)
        TxFirstName.Location = New Point(threeColumnTwoStart, sectionTop)
        TxFirstName.Size = New Size(threeColumnWidth, fieldHeight)
        TxMiddleName.Location = New Point(threeColumnThreeStart, sectionTop)
        TxMiddleName.Size = New Size(threeColumnWidth, fieldHeight)
        ' The section gap (34) replaces the row gap before each heading, so the contact heading
        ' lands at 44 + 68 + 28 + 34 = 174.
        sectionTop += fieldHeight + sectionGap

        ' Contact Information
        LbDemoSectionContact.Location = New Point(leftMargin, sectionTop)
        ' The divider sits 24 pixels under its heading, is 1 pixel tall and spans usableWidth. The
        ' first caption row of the section starts 40 pixels under the heading (214 for contact).
        PnDemoDividerContact.Location = New Point(leftMargin, sectionTop + 24)
        PnDemoDividerContact.Size = New Size(usableWidth, 1)
        Dim contactRow As Integer = sectionTop + 40
        LbAddress1.Location = New Point(leftMargin, contactRow)
        LbAddress1.Size = New Size(twoColumnWidth, labelHeight)
        LbAddress2.Location = New Point(twoColumnTwoStart, contactRow)
        LbAddress2.Size = New Size(twoColumnWidth, labelHeight)
        contactRow += labelHeight + 6
        TxAddress1.Location = New Point(leftMargin, contactRow)
        TxAddress1.Size = New Size(twoColumnWidth, fieldHeight)
        TxAddress2.Location = New Point(twoColumnTwoStart, contactRow)
        TxAddress2.Size = New Size(twoColumnWidth, fieldHeight)
        contactRow += fieldHeight + rowGap

        ' ZIP sits to the left of city here, matching the Tab order, which visits TxZipCode before
        ' TxCity.
        LbZip.Location = New Point(leftMargin, contactRow)
        LbZip.Size = New Size(twoColumnWidth, labelHeight)
        LbCity.Location = New Point(twoColumnTwoStart, contactRow)
        LbCity.Size = New Size(twoColumnWidth, labelHeight)
        contactRow += labelHeight + 6
        TxZipCode.Location = New Point(leftMargin, contactRow)
        TxZipCode.Size = New Size(twoColumnWidth, fieldHeight)
        TxCity.Location = New Point(twoColumnTwoStart, contactRow)
        TxCity.Size = New Size(twoColumnWidth, fieldHeight)
        contactRow += fieldHeight + rowGap

        LbState.Location = New Point(leftMargin, contactRow)
        LbState.Size = New Size(twoColumnWidth, labelHeight)
        BsLabel17.Location = New Point(twoColumnTwoStart, contactRow)
        BsLabel17.Size = New Size(twoColumnWidth, labelHeight)
        contactRow += labelHeight + 6
        CmState.Location = New Point(leftMargin, contactRow)
        CmState.Size = New Size(twoColumnWidth, 30)
        TxCountry.Location = New Point(twoColumnTwoStart, contactRow)
        TxCountry.Size = New Size(twoColumnWidth, fieldHeight)
        contactRow += fieldHeight + rowGap

        LbPhone.Location = New Point(leftMargin, contactRow)
        LbPhone.Size = New Size(twoColumnWidth, labelHeight)
        LbHomePhone.Location = New Point(twoColumnTwoStart, contactRow)
        LbHomePhone.Size = New Size(twoColumnWidth, labelHeight)
        contactRow += labelHeight + 6
        TxConPhone.Location = New Point(leftMargin, contactRow)
        TxConPhone.Size = New Size(twoColumnWidth, fieldHeight)
        TxPhone1.Location = New Point(twoColumnTwoStart, contactRow)
        TxPhone1.Size = New Size(twoColumnWidth, fieldHeight)
        contactRow += fieldHeight + rowGap

        LbWorkPhone.Location = New Point(leftMargin, contactRow)
        LbWorkPhone.Size = New Size(twoColumnWidth, labelHeight)
        LbEmergencyContact.Location = New Point(twoColumnTwoStart, contactRow)
        LbEmergencyContact.Size = New Size(twoColumnWidth, labelHeight)
        contactRow += labelHeight + 6
        TxPhone2.Location = New Point(leftMargin, contactRow)
        TxPhone2.Size = New Size(twoColumnWidth, fieldHeight)
        TxContact.Location = New Point(twoColumnTwoStart, contactRow)
        TxContact.Size = New Size(twoColumnWidth, fieldHeight)
        contactRow += fieldHeight + sectionGap

        ' Personal Details
        LbDemoSectionPersonal.Location = New Point(leftMargin, contactRow)
        PnDemoDividerPersonal.Location = New Point(leftMargin, contactRow + 24)
        PnDemoDividerPersonal.Size = New Size(usableWidth, 1)
        contactRow += 40
        LbDOB.Location = New Point(leftMargin, contactRow)
        LbDOB.Size = New Size(twoColumnWidth, labelHeight)
        LbSex.Location = New Point(twoColumnTwoStart, contactRow)
        LbSex.Size = New Size(twoColumnWidth, labelHeight)
        contactRow += labelHeight + 6
        TxDOB.Location = New Point(leftMargin, contactRow)
        TxDOB.Size = New Size(twoColumnWidth, fieldHeight)
        CmSex.Location = New Point(twoColumnTwoStart, contactRow)
        CmSex.Size = New Size(twoColumnWidth, 30)
        contactRow += fieldHeight + rowGap

        LbSSN.Location = New Point(leftMargin, contactRow)
        LbSSN.Size = New Size(twoColumnWidth, labelHeight)
        LbMaritalStatus.Location = New Point(twoColumnTwoStart, contactRow)
        LbMaritalStatus.Size = New Size(twoColumnWidth, labelHeight)
        contactRow += labelHeight + 6
        TxSSN.Location = New Point(leftMargin, contactRow)
        TxSSN.Size = New Size(twoColumnWidth, fieldHeight)
        CmMarital.Location = New Point(twoColumnTwoStart, contactRow)
        CmMarital.Size = New Size(twoColumnWidth, 30)
        contactRow += fieldHeight + rowGap

        LBEmploymentStatus.Location = New Point(leftMargin, contactRow)
        LBEmploymentStatus.Size = New Size(twoColumnWidth, labelHeight)
        LbDemoSignature.Location = New Point(twoColumnTwoStart, contactRow)
        LbDemoSignature.Size = New Size(twoColumnWidth, labelHeight)
        contactRow += labelHeight + 6
        CmEmpStatus.Location = New Point(leftMargin, contactRow)
        CmEmpStatus.Size = New Size(twoColumnWidth, 30)
        ' The checkbox is placed one pixel lower and is 24 pixels tall, so it fits inside the
        ' 28-pixel field row beside the employment combo.
        ChSignature.Location = New Point(twoColumnTwoStart, contactRow + 1)
        ChSignature.Size = New Size(twoColumnWidth, 24)
        ChSignature.Text = "Yes"
        ChSignature.CheckAlign = ContentAlignment.MiddleLeft
        ChSignature.TextAlign = ContentAlignment.MiddleLeft
        contactRow += fieldHeight + sectionGap

        ' Provider Assignment
        LbDemoSectionProvider.Location = New Point(leftMargin, contactRow)
        PnDemoDividerProvider.Location = New Point(leftMargin, contactRow + 24)
        PnDemoDividerProvider.Size = New Size(usableWidth, 1)
        contactRow += 40
        Label18.Location = New Point(leftMargin, contactRow)
        Label18.Size = New Size(twoColumnWidth, labelHeight)
        LbReferring.Location = New Point(twoColumnTwoStart, contactRow)
        LbReferring.Size = New Size(twoColumnWidth, labelHeight)
        contactRow += labelHeight + 6
        CmProvider.Location = New Point(leftMargin, contactRow)
        CmProvider.Size = New Size(twoColumnWidth, 30)
        ' Each edit button is 20×20 and placed 24 pixels in from the right edge of its combo and 4
        ' pixels down. At width 820 that puts the provider button at x = 28 + 372 − 24 = 376.
        BtProviderEdit.Location = New Point(leftMargin + twoColumnWidth - 24, contactRow + 4)
        BtProviderEdit.Size = New Size(20, 20)
        CmProvRef.Location = New Point(twoColumnTwoStart, contactRow)
        CmProvRef.Size = New Size(twoColumnWidth, 30)
        BtReferringEdit.Location = New Point(twoColumnTwoStart + twoColumnWidth - 24, contactRow + 4)
        BtReferringEdit.Size = New Size(20, 20)
        contactRow += fieldHeight + rowGap

        BsLabel5.Location = New Point(leftMargin, contactRow)
        BsLabel5.Size = New Size(twoColumnWidth, labelHeight)
        LbDemoEmergencyPhone.Text = "EMERGENCY PHONE"
        LbDemoEmergencyPhone.Location = New Point(twoColumnTwoStart, contactRow)
        LbDemoEmergencyPhone.Size = New Size(twoColumnWidth, labelHeight)
        contactRow += labelHeight + 6
        TxEmergencyContact.Location = New Point(leftMargin, contactRow)
        TxEmergencyContact.Size = New Size(twoColumnWidth, fieldHeight)
        TxEmergencyPhone.Location = New Point(twoColumnTwoStart, contactRow)
        TxEmergencyPhone.Size = New Size(twoColumnWidth, fieldHeight)

        ' Every vertical step is a constant, so the last field row is always at 960 and
        ' contentBottom is 960 + 28 + 32 = 1020 whatever the width. The minimum scroll height
        ' gives the AutoScroll page a vertical scrollbar when it is shorter than that.
        Dim contentBottom As Integer = contactRow + fieldHeight + 32
        TabPage1.AutoScrollMinSize = New Size(0, contentBottom)
    End Sub

End Class
