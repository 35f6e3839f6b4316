' Edits one referring-physician record in a dialog. FormNew loads the row and its PHYSIDS rows,
' fills the inputs, locks them when the user lacks setup rights, and rebuilds the layout in code.
' BtSave_Click copies the inputs back into the row and checks the license type, code uniqueness
' and NPI. It then saves the row and rewrites the PHYSIDS rows under the returned ID. The caller
' reads DialogResult and GetPhysID afterwards, and FormNew must run before the Save button is
' used, because saving needs both rwPhys and dvPhysIDs.
Imports MySql.Data.MySqlClient

Partial Public Class FrPhysRefEdit

    ''' <summary>
    ''' Row being edited, obtained from DM.Phys.GetRowAddById in FormNew; BtSave_Click writes every
    ''' field back into it before saving.
    ''' </summary>
    Private rwPhys As DataRow
    ''' <summary>
    ''' Physician ID; after a successful save it is replaced by the value SaveRowById returns, and
    ''' that value is the key SavePhysIds uses.
    ''' </summary>
    Private CurID As Integer
    ''' <summary>
    ''' Compared with C_NEW to choose the window caption and which field gets focus first.
    ''' </summary>
    Private Mode As Integer
    ''' <summary>
    ''' PHYSIDS rows for this physician, with an extra in-memory column _IDPHIDTYPE added by
    ''' LoadPhysIds and read back by SavePhysIds.
    ''' </summary>
    Private dvPhysIDs As DataView
    ''' <summary>
    ''' Header panel and its three labels are created lazily by BuildRefPhysHeader, so they stay
    ''' Nothing until the first layout pass.
    ''' </summary>
    Private PnlRefPhysHeader As Panel
    Private LbRefPhysHeaderName As Label
    Private LbRefPhysHeaderMeta As Label
    Private LbRefPhysHeaderPhone As Label

    Private Sub FormNew()
        ' The wait cursor set here is reset to the default in FormShown.
        Cursor = Cursors.WaitCursor

        TxAddress1.IsCapitalizeAllWords = True
        TxAddress2.IsCapitalizeAllWords = True
        TxFirstName.IsCapitalizeFirstLetter = True
        TxLastName.IsCapitalizeFirstLetter = True
        TxMiddleName.IsCapitalizeFirstLetter = True

        Call CmStates.ReloadData()
        Call CmLicenseType.ReloadData()
        If Mode = C_NEW Then Text = "Edit New Referring Physician Data" Else Text = "Edit Referring Physician Data"

        ' If no row comes back, nothing below runs: fields stay empty, SetControls is not applied
        ' and the header is not built.
        rwPhys = DM.Phys.GetRowAddById(CurID)

        If Not rwPhys Is Nothing Then
            Call LoadPhysIds()

            Call FillTxText(TxLastName, rwPhys("LASTNAME"))
            Call FillTxText(TxFirstName, rwPhys("FIRSTNAME"))
            Call FillTxText(TxMiddleName, rwPhys("MIDDLENAME"))
            Call FillTxText(TxTitle, rwPhys("TITLE"))
            Call FillTxText(TxCode, rwPhys("CODE"))
            Call FillTxText(TxProvNPI, rwPhys("PROVNPI"))
            Call FillTxText(TxCity, rwPhys("CITY"))
            Call FillTxText(TxAddress1, rwPhys("ADDRESS1"))
            Call FillTxText(TxAddress2, rwPhys("ADDRESS2"))
            Call FillTxText(TxTaxonomy, rwPhys("TAXONOMY"))

            TxZip.Text = rwPhys("ZIP")
            TxZip.TextExt = rwPhys("ZIPEXT")

            TxPhone.Value = rwPhys("PHONE")
            TxFax.Value = rwPhys("FAX")
            TxCell.Value = rwPhys("CELL")
            CmStates.Value = rwPhys("IDSTATE")

            ' The three legacy columns are checked in order, so a later non-blank column overrides
            ' an earlier one. For example, if both LICENSE and REFLICENSE are filled, the box
            ' shows REFLICENSE and the type becomes IdCommercial.
            CmLicenseType.Value = 0 'по умолчанию значение не выбрано
            If (CStr(rwPhys("LICENSE")).Trim <> "") Then
                Call FillTxText(TxLicense, rwPhys("LICENSE"))
                CmLicenseType.Value = DM.InsTypePB33.IdMedicare
            End If
            If (CStr(rwPhys("PROVUPIN")).Trim <> "") Then
                Call FillTxText(TxLicense, rwPhys("PROVUPIN"))
                CmLicenseType.Value = DM.InsTypePB33.IdProviderUPIN
            End If
            If (CStr(rwPhys("REFLICENSE")).Trim <> "") Then
                Call FillTxText(TxLicense, rwPhys("REFLICENSE"))
                CmLicenseType.Value = DM.InsTypePB33.IdCommercial
            End If
            ' A non-zero IDLICTYPE takes priority over the guess made above. For IdStateLicense
            ' the text box keeps whatever the legacy checks already put there.
            If (CInt(rwPhys("IDLICTYPE")) <> 0) Then ' значение из новой таблицы idlictype
                CmLicenseType.Value = rwPhys("IDLICTYPE")
                Select Case CInt(rwPhys("IDLICTYPE"))
                    Case DM.InsTypePB33.IdProviderUPIN
                        Call FillTxText(TxLicense, rwPhys("PROVUPIN"))
                    Case DM.InsTypePB33.IdCommercial
                        Call FillTxText(TxLicense, rwPhys("REFLICENSE"))
                    Case DM.InsTypePB33.IdStateLicense
                    Case Else
                        Call FillTxText(TxLicense, rwPhys("LICENSE"))
                End Select
            End If

            ChIsPrintOrderingAddress.Checked = rwPhys("ISPRINTADDRESS")

            ' SetControls and the styling run only after the fields are filled, because the header
            ' labels copy the loaded name, code, NPI and phone.
            SetControls()
            Call ApplyRefPhysUiStyle()

            Call WaitDelete()
        End If

    End Sub

    Private Sub FormShown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        Cursor = Cursors.Default

        ' Focus is set here rather than in FormNew because controls cannot take focus before the
        ' form is shown.
        If Mode = C_NEW Then
            TxCode.Focus()
        Else
            TxLastName.Focus()
        End If

    End Sub

    Private Sub SetControls()

        ' Without the ENSETUP right, Save and the listed inputs are disabled, so the form becomes
        ' read-only for those fields; Cancel stays usable.
        If Not SC.GetRight("ENSETUP").CanAccess Then
            BtSave.Enabled = False
            TxLastName.Enabled = False
            TxFirstName.Enabled = False
            TxMiddleName.Enabled = False
            TxCode.Enabled = False
            TxCity.Enabled = False
            TxAddress1.Enabled = False
            TxAddress2.Enabled = False
            CmStates.Enabled = False
            TxZip.Enabled = False
            TxPhone.Enabled = False
            TxFax.Enabled = False
            TxCell.Enabled = False
            TxTitle.Enabled = False
            CmLicenseType.Enabled = False
            TxLicense.Enabled = False
            TxProvNPI.Enabled = False

        End If

    End Sub

    Private Sub ApplyRefPhysUiStyle()
        ' Layout is suspended while many controls are moved and resized, so they are not re-laid
        ' out after each change.
        SuspendLayout()

        ' Vertical budget: the 86-pixel header, the first box from 98 to 465, the second from 474
        ' to 702, and the buttons from 724 to 752 all fit inside the 760-pixel client height.
        ClientSize = New Drawing.Size(520, 760)
        BackColor = Drawing.Color.FromArgb(244, 247, 251)

        BuildRefPhysHeader()
        StyleRefPhysSection(BsGroupBox1, "PHYSICIAN INFO", 16, 98, 489, 367)
        StyleRefPhysSection(BsGroupBox2, "ADDRESS & CONTACT", 16, 474, 489, 228)
        LayoutRefPhysInfo()
        LayoutRefPhysAddress()
        StyleRefPhysButtons()

        ResumeLayout(False)
    End Sub

    Private Sub BuildRefPhysHeader()
        ' The header controls are created and added only once, so repeated calls restyle and
        ' refresh the existing labels instead of stacking new panels.
        If PnlRefPhysHeader Is Nothing Then
            PnlRefPhysHeader = New Panel()
            LbRefPhysHeaderName = New Label()
            LbRefPhysHeaderMeta = New Label()
            LbRefPhysHeaderPhone = New Label()

            PnlRefPhysHeader.Controls.Add(LbRefPhysHeaderName)
            PnlRefPhysHeader.Controls.Add(LbRefPhysHeaderMeta)
            PnlRefPhysHeader.Controls.Add(LbRefPhysHeaderPhone)
            Controls.Add(PnlRefPhysHeader)
        End If

        PnlRefPhysHeader.BackColor = Drawing.Color.FromArgb(235, 241, 249)
        PnlRefPhysHeader.Location = New Drawing.Point(0, 0)
        PnlRefPhysHeader.Size = New Drawing.Size(ClientSize.Width, 86)
        PnlRefPhysHeader.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

        LbRefPhysHeaderName.Font = New Drawing.Font("Segoe UI", 10.0F, Drawing.FontStyle.Bold)
        LbRefPhysHeaderName.ForeColor = Drawing.Color.FromArgb(9, 45, 90)
        LbRefPhysHeaderName.Location = New Drawing.Point(16, 44)
        LbRefPhysHeaderName.Size = New Drawing.Size(300, 20)
        ' Header texts are built from the inputs at call time. With last name "Smith" and first
        ' name "Ann", the name label reads "Smith, Ann".
        LbRefPhysHeaderName.Text = TxLastName.Text.Trim() & ", " & TxFirstName.Text.Trim()

        LbRefPhysHeaderMeta.Font = New Drawing.Font("Segoe UI", 8.25F, Drawing.FontStyle.Regular)
        LbRefPhysHeaderMeta.ForeColor = Drawing.Color.FromArgb(45, 62, 80)
        LbRefPhysHeaderMeta.Location = New Drawing.Point(16, 65)
        LbRefPhysHeaderMeta.Size = New Drawing.Size(320, 18)
        LbRefPhysHeaderMeta.Text = "ID Code: " & TxCode.Text.Trim() & "  -  NPI: " & TxProvNPI.Text.Trim()

        LbRefPhysHeaderPhone.Font = New Drawing.Font("Segoe UI", 8.25F, Drawing.FontStyle.Regular)
        LbRefPhysHeaderPhone.ForeColor = Drawing.Color.FromArgb(45, 62, 80)
        LbRefPhysHeaderPhone.Location = New Drawing.Point(384, 56)
        LbRefPhysHeaderPhone.Size = New Drawing.Size(120, 18)
        LbRefPhysHeaderPhone.TextAlign = Drawing.ContentAlignment.MiddleRight
        LbRefPhysHeaderPhone.Text = "Phone: " & TxPhone.Text.Trim()
    End Sub

    ''' <summary>
    ''' Places a group box in form coordinates; controls moved inside it later use coordinates
    ''' relative to the box.
    ''' </summary>
    Private Sub StyleRefPhysSection(ByVal box As GroupBox, ByVal caption As String, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        box.Text = caption
        box.Font = New Drawing.Font("Segoe UI", 8.25F, Drawing.FontStyle.Bold)
        box.ForeColor = Drawing.Color.FromArgb(7, 66, 120)
        box.BackColor = Drawing.Color.White
        box.Location = New Drawing.Point(x, y)
        box.Size = New Drawing.Size(w, h)
    End Sub

    Private Sub LayoutRefPhysInfo()
        ' Each label sits 20 pixels above its input, and each row is 54 pixels apart (34/54,
        ' 88/108, 142/162 and so on).
        MoveRefPhysLabel(Label13, 14, 34, 100, "ID Code")
        MoveRefPhysInput(TxCode, 14, 54, 110)

        MoveRefPhysLabel(Lb2, 14, 88, 100, "Last Name")
        MoveRefPhysInput(TxLastName, 14, 108, 200)

        MoveRefPhysLabel(Label1, 224, 88, 100, "First Name")
        MoveRefPhysInput(TxFirstName, 224, 108, 200)

        MoveRefPhysLabel(Label2, 434, 88, 40, "MI")
        MoveRefPhysInput(TxMiddleName, 434, 108, 50)

        MoveRefPhysLabel(LbTitle, 14, 142, 100, "Title")
        MoveRefPhysInput(TxTitle, 14, 162, 110)

        ' The ID Type and ID Value labels are looked up or created by name, so calling this layout
        ' again reuses them.
        MoveRefPhysLabel(GetRefPhysLabel(BsGroupBox1, "LbRefPhysIdType", "ID Type"), 14, 196, 100, "ID Type")
        MoveRefPhysInput(CmLicenseType, 14, 216, 160)

        MoveRefPhysLabel(GetRefPhysLabel(BsGroupBox1, "LbRefPhysIdValue", "ID Value"), 184, 196, 100, "ID Value")
        MoveRefPhysInput(TxLicense, 184, 216, 290)

        MoveRefPhysLabel(LbNPI, 14, 250, 100, "NPI")
        MoveRefPhysInput(TxProvNPI, 14, 270, 160)

        MoveRefPhysLabel(BsLabel1, 14, 304, 100, "Taxonomy")
        MoveRefPhysInput(TxTaxonomy, 14, 324, 200)
    End Sub

    Private Sub LayoutRefPhysAddress()
        MoveRefPhysLabel(Label3, 14, 34, 120, "Address Line 1")
        MoveRefPhysInput(TxAddress1, 14, 54, 215)

        MoveRefPhysLabel(Label7, 260, 34, 120, "Phone")
        MoveRefPhysInput(TxPhone, 260, 54, 215)

        MoveRefPhysLabel(Label6, 14, 88, 120, "Address Line 2")
        MoveRefPhysInput(TxAddress2, 14, 108, 215)

        MoveRefPhysLabel(Label8, 260, 88, 120, "Fax")
        MoveRefPhysInput(TxFax, 260, 108, 215)

        MoveRefPhysLabel(Label4, 14, 142, 80, "City")
        MoveRefPhysInput(TxCity, 14, 162, 95)

        MoveRefPhysLabel(Label10, 118, 142, 70, "State")
        MoveRefPhysInput(CmStates, 118, 162, 55)

        ' The Zip label is found or created by name inside BsGroupBox2, like the ID labels in the
        ' first box.
        MoveRefPhysLabel(GetRefPhysLabel(BsGroupBox2, "LbRefPhysZip", "Zip"), 182, 142, 70, "Zip")
        MoveRefPhysInput(TxZip, 182, 162, 70)

        MoveRefPhysLabel(Label9, 260, 142, 120, "Cell")
        MoveRefPhysInput(TxCell, 260, 162, 215)

        ' Only the checkbox position is changed; it keeps its own font, size and colors.
        ChIsPrintOrderingAddress.Location = New Drawing.Point(260, 196)
    End Sub

    Private Sub StyleRefPhysButtons()
        BtSave.Text = "Save"
        BtSave.Font = New Drawing.Font("Segoe UI", 8.25F, Drawing.FontStyle.Bold)
        BtSave.ForeColor = Drawing.Color.White
        BtSave.BackColor = Drawing.Color.FromArgb(25, 85, 150)
        BtSave.Size = New Drawing.Size(75, 28)
        BtSave.Location = New Drawing.Point(360, 724)

        BtCancel.Text = "Cancel"
        BtCancel.Font = New Drawing.Font("Segoe UI", 8.25F, Drawing.FontStyle.Regular)
        BtCancel.BackColor = Drawing.Color.White
        BtCancel.Size = New Drawing.Size(65, 28)
        BtCancel.Location = New Drawing.Point(440, 724)
    End Sub

    ''' <summary>
    ''' ControlCollection's string indexer returns Nothing when no child has that name, and then a
    ''' new label is created and added to the parent. A later call therefore finds the same label.
    ''' </summary>
    Private Function GetRefPhysLabel(ByVal parent As Control, ByVal name As String, ByVal text As String) As Label
        Dim lb As Label = TryCast(parent.Controls(name), Label)

        If lb Is Nothing Then
            lb = New Label()
            lb.Name = name
            parent.Controls.Add(lb)
        End If

        lb.Text = text
        Return lb
    End Function

    ''' <summary>
    ''' Accepts any Control so existing labels of other control types can be passed in; TextAlign is
    ''' set only when the control really is a Label.
    ''' </summary>
    Private Sub MoveRefPhysLabel(ByVal ctl As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal text As String)
        ctl.Text = text
        ctl.Font = New Drawing.Font("Segoe UI", 8.0F, Drawing.FontStyle.Regular)
        ctl.ForeColor = Drawing.Color.FromArgb(55, 70, 90)
        ctl.Location = New Drawing.Point(x, y)
        ctl.Size = New Drawing.Size(w, 18)

        If TypeOf ctl Is Label Then
            CType(ctl, Label).TextAlign = Drawing.ContentAlignment.MiddleLeft
        End If
    End Sub

    Private Sub MoveRefPhysInput(ByVal ctl As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer)
        ctl.Font = New Drawing.Font("Segoe UI", 8.25F, Drawing.FontStyle.Bold)
        ctl.Location = New Drawing.Point(x, y)
        ' Only the width is changed; the height the control already has is kept.
        ctl.Size = New Drawing.Size(w, ctl.Height)
        ctl.BackColor = Drawing.Color.FromArgb(250, 252, 255)
    End Sub

    Private Sub BtSave_Click(sender As System.Object, e As System.EventArgs) Handles BtSave.Click
        Cursor = Cursors.WaitCursor
        If Not ValidateData() Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' Fields are copied into the row before the checks below, so an early Exit Sub leaves the
        ' row changed but not saved.
        rwPhys("LASTNAME") = TxLastName.Text.Trim
        rwPhys("FIRSTNAME") = TxFirstName.Text.Trim
        rwPhys("MIDDLENAME") = TxMiddleName.Text.Trim
        rwPhys("TITLE") = TxTitle.Text.Trim
        rwPhys("CODE") = TxCode.Text.Trim
        rwPhys("PROVREF") = True

        rwPhys("CITY") = TxCity.Text.Trim
        rwPhys("ADDRESS1") = TxAddress1.Text.Trim
        rwPhys("ADDRESS2") = TxAddress2.Text.Trim
        rwPhys("IDSTATE") = CmStates.Value
        rwPhys("ZIP") = TxZip.Text.Trim
        rwPhys("ZIPEXT") = TxZip.TextExt
        rwPhys("PHONE") = TxPhone.Value
        rwPhys("FAX") = TxFax.Value
        rwPhys("CELL") = TxCell.Value

        rwPhys("TAXISSSN") = False
        rwPhys("PROVNPI") = TxProvNPI.Text.Trim
        rwPhys("TAXONOMY") = TxTaxonomy.Text.Trim
        ' All three license columns are cleared first so only the one matching the chosen type
        ' holds a value. For example, IdCommercial with " AB12 " stores REFLICENSE = "AB12" and
        ' empty LICENSE and PROVUPIN.
        rwPhys("LICENSE") = ""
        rwPhys("PROVUPIN") = ""
        rwPhys("REFLICENSE") = ""
        ' A license type of 0 means none is chosen; saving stops and the combo gets focus, with no
        ' message shown.
        If CmLicenseType.Value = 0 Then
            Cursor = Cursors.Default
            CmLicenseType.Focus()
            Exit Sub
        End If
        rwPhys("IDLICTYPE") = CmLicenseType.Value
        Select Case CmLicenseType.Value
            Case DM.InsTypePB33.IdProviderUPIN
                rwPhys("PROVUPIN") = TxLicense.Text.Trim
            Case DM.InsTypePB33.IdCommercial
                rwPhys("REFLICENSE") = TxLicense.Text.Trim
            ' Every other type, including IdMedicare and IdStateLicense, is stored in LICENSE.
            Case Else
                rwPhys("LICENSE") = TxLicense.Text.Trim
        End Select


        rwPhys("ISPRINTADDRESS") = ChIsPrintOrderingAddress.Checked

        ' The row's own ID is passed with the code to the uniqueness check, which runs before the
        ' NPI prompt.
        If DM.Phys.ValueIsNotUnique("CODE", Trim(TxCode.Text), rwPhys("ID")) Then
            Cursor = Cursors.Default
            MsgBox("Code " & Trim(TxCode.Text) & "  already exist, please enter another", CStl(MsgBoxStyle.Exclamation), "Save New Physician")
            TxCode.Focus()
            Exit Sub
        End If

        'Проверка на пустой NPI
        If (TxProvNPI.Text.Trim = "") Then
            Dim bResult As MsgBoxResult
            bResult = MsgBox("NPI is not filled in, clearinghouses may reject your claim if the NPI is not filled in. Do you want to continue?", MsgBoxStyle.YesNo, C_MED)
            If bResult = MsgBoxResult.No Then
                Cursor = Cursors.Default
                TxProvNPI.Focus()
                Exit Sub
            End If
        End If


        ' The row must be saved first so CurID holds the ID returned for it; SavePhysIds writes
        ' its rows under that ID.
        CurID = DM.Phys.SaveRowById(rwPhys, CurID)

        Call SavePhysIds()

        ' DialogResult is set before Close so the caller sees OK; Cancel sets it to Cancel.
        DialogResult = DialogResult.OK
        Cursor = Cursors.Default
        Close()
    End Sub

    Private Sub BtClose_Click(sender As System.Object, e As System.EventArgs) Handles BtCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub TxZip_ValueChanged(ByRef data As bsLookUpControl.bsLookUpResultData) Handles TxZip.ValueChanged
        ' Looks up the selected zip value; when a row is found, city and state are overwritten
        ' with its trimmed values, otherwise the fields are left unchanged.
        Dim rw As DataRow = DM.ZipCodes.GetRowById2(data.Value)

        If Not rw Is Nothing Then
            Me.TxCity.Text = CStr(rw("CITY")).Trim
            Me.CmStates.Text = CStr(rw("STATE")).Trim
        End If
    End Sub

    Public Function ValidateData() As Boolean
        Return True
    End Function

    Public Function GetPhysID() As Integer
        ' After a successful save this is the ID returned by SaveRowById, which the caller can
        ' read once the dialog returns OK.
        Return CurID
    End Function

    Private Sub LoadPhysIds()
        ' The query text is built from an integer ID. The added column then merges two sources: an
        ' IDINSUR greater than 0 wins, otherwise IDTYPE is used.
        dvPhysIDs = DM.GetData("select * from PHYSIDS where IDPHYS=" + CurID.ToString)
        dvPhysIDs.Table.Columns.Add("_IDPHIDTYPE", GetType(Integer))
        Dim row As DataRow
        For Each row In dvPhysIDs.Table.Rows
            If CInt(row!IDINSUR) > 0 Then
                row!_IDPHIDTYPE = row!IDINSUR
            Else
                row!_IDPHIDTYPE = row!IDTYPE
            End If
        Next

    End Sub

    Private Sub SavePhysIds()
        ' The physician's existing PHYSIDS rows are all deleted and then rebuilt from dvPhysIDs,
        ' so an error partway through would leave only the rows already inserted.
        DM.Execute("delete from PHYSIDS where IDPHYS=" + CurID.ToString)

        If dvPhysIDs.Table.Rows.Count >= 1 Then
            Dim row As DataRow, code31, code33, code24k, codeEREF As String, idids, idtype, idinsur As Integer
            For Each row In dvPhysIDs.Table.Rows
                ' Each rebuilt row gets a fresh key from PK.GetNewId, so IDs do not carry over
                ' from the loaded rows.
                idids = PK.GetNewId()
                idtype = row!_IDPHIDTYPE
                ' A merged value of 0 means no ID type and the row is skipped. Values below 20 are
                ' treated as an insurer ID and others as a type ID: 5 gives idinsur 5 and idtype
                ' 0, while 25 gives idtype 25 and idinsur 0.
                If idtype <> 0 Then
                    If idtype < 20 Then
                        idinsur = idtype
                        idtype = 0
                    Else
                        idinsur = 0
                    End If
                    code31 = row!CODE31
                    code33 = row!CODE33
                    code24k = row!CODE24K
                    codeEREF = row!CODEEREF

                    ' The code strings are passed through MySqlHelper.EscapeString before being
                    ' placed inside quotes; the numeric values come from Integer variables.
                    DM.Execute("insert into PHYSIDS (ID,IDPHYS,IDINSUR,IDTYPE,CODE31,CODE33,CODE24K,CODEEREF) values (" + idids.ToString + "," + CurID.ToString + "," +
                                idtype.ToString + "," + idinsur.ToString + ",'" + MySqlHelper.EscapeString(code31) + "','" + MySqlHelper.EscapeString(code33) + "','" +
                                MySqlHelper.EscapeString(code24k) + "','" + MySqlHelper.EscapeString(codeEREF) + "')")
                End If
            Next
        End If
    End Sub

End Class
