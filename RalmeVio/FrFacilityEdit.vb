''' <summary>
''' Edits one facility record. The constructors store the record id and the form mode. FormNew then
''' reloads the three combo lists, loads the record into rwFacility, fills the controls, applies
''' access rights, and finally restyles and repositions every section. rwFacility is the state these
''' methods share: LoadData copies it into the controls, the zip handlers fill city and state from a
''' zip lookup, and BtSave_Click writes every control back into it before saving through
''' Main.DM.Facility. After a successful save the saved id stays in IdCur, which GetFacilityID
''' returns to the caller.
''' </summary>
Public Class FrFacilityEdit
    ' Переменные - передаваемые параметры
    Public IdCur As Integer
    ' ID текущей (редактируемой ) записи

    Private Mode As Integer
    ' Режим формы
    Private rwFacility As DataRow

#Region "Form Constructor"
    ''' <summary>
    ''' Leaves IdCur and Mode at their default of 0, so LoadData looks up id 0 and the title depends
    ''' on how 0 compares with Main.C_NEW.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        FormNew()
    End Sub

    ''' <summary>
    ''' Both values are assigned before FormNew runs, because FormNew reads Mode to pick the title
    ''' and LoadData reads IdCur to fetch the row.
    ''' </summary>
    Public Sub New(nFormMode As Integer, nIdCur As Integer)
        MyBase.New()
        IdCur = nIdCur
        Mode = nFormMode
        InitializeComponent()
        FormNew()
    End Sub
#End Region

    ' Конструктор
    Private Sub FormNew()
        ' The wait cursor stays on until FormShown restores the default cursor.
        Me.Cursor = Cursors.WaitCursor
        ' Устанавливаем новый курсор на время заполнения формы
        CmServPl.ReloadData()
        CmStates.ReloadData()
        CmPStates.ReloadData()
        If Mode = Main.C_NEW Then
            Text = "Edit New Facility Data"
        Else
            Text = "Edit Facility Data"
        End If
        LoadData() '' загружаем данные
        ' SetControls must run before ApplyFacilityUiStyle. BuildFacilityModernButtons copies
        ' BtSave.Enabled into the replacement Save button, so without access rights that button
        ' also ends up disabled.
        SetControls()
        ApplyFacilityUiStyle() ' стилизуем форму
        Main.WaitDelete() ' удалить ожидание
    End Sub

    Private Sub ApplyFacilityUiStyle()
        Dim formBack As Color = Color.FromArgb(245, 247, 250)
        Dim sectionHeaderBack As Color = Color.FromArgb(224, 233, 244)
        Dim sectionHeaderText As Color = Color.FromArgb(0, 67, 134)
        Dim borderColor As Color = Color.FromArgb(205, 214, 226)
        Dim inputBack As Color = Color.FromArgb(250, 252, 255)

        ' The height of 790 leaves room for the buttons at y 754 with height 28, which end at 782
        ' and leave an 8 pixel margin.
        ClientSize = New Size(560, 790)
        BackColor = formBack
        Font = New Font("Segoe UI", 8.25F, FontStyle.Regular)

        ' The sections stack vertically with an 11 pixel gap. GroupBox1 ends at 12+263=275 and
        ' GroupBox4 starts at 286; GroupBox4 ends at 436 and GroupBox2 starts at 447; GroupBox2
        ' ends at 707, above the buttons.
        StyleFacilitySection(GroupBox1, "FACILITY DATA", 16, 12, 528, 263, sectionHeaderBack, sectionHeaderText, borderColor)
        StyleFacilitySection(GroupBox4, "CREDENTIALS", 16, 286, 528, 150, sectionHeaderBack, sectionHeaderText, borderColor)
        StyleFacilitySection(GroupBox2, "PAY TO ADDRESS   (leave blank to use facility address)", 16, 447, 528, 260, sectionHeaderBack, sectionHeaderText, borderColor)

        LayoutFacilityDataSection(inputBack)
        LayoutFacilityCredentialsSection(inputBack)
        LayoutFacilityPayToSection(inputBack)

        ' The designer buttons are positioned and styled, but BuildFacilityModernButtons then
        ' hides them and shows replacements in their place.
        StyleFacilityButton(BtSave, "Save", 381, 754, 75, 28, True)
        StyleFacilityButton(BtCancel, "Cancel", 462, 754, 64, 28, False)
        BuildFacilityModernButtons()
    End Sub

    ''' <summary>
    ''' Can be called more than once. Each replacement button is looked up by name first, so
    ''' repeated calls reuse the existing buttons instead of adding duplicates.
    ''' </summary>
    Private Sub BuildFacilityModernButtons()
        BtSave.Visible = False
        BtCancel.Visible = False

        Dim saveButton As Button = TryCast(Controls("BtModernSave"), Button)
        If saveButton Is Nothing Then
            saveButton = New Button()
            saveButton.Name = "BtModernSave"
            ' The handler is attached only when the button is created, so a repeated call does not
            ' make one click save twice.
            AddHandler saveButton.Click, AddressOf BtSave_Click
            Controls.Add(saveButton)
        End If
        saveButton.SetBounds(400, 754, 75, 28)
        saveButton.Text = "Save"
        saveButton.Font = New Font("Segoe UI", 8.25F, FontStyle.Bold)
        saveButton.BackColor = Color.FromArgb(22, 83, 154)
        saveButton.ForeColor = Color.White
        saveButton.UseVisualStyleBackColor = False
        ' Copies the state that SetControls set on the hidden BtSave. BtSave must therefore
        ' already be configured before this line runs.
        saveButton.Enabled = BtSave.Enabled
        saveButton.BringToFront()

        Dim cancelButton As Button = TryCast(Controls("BtModernCancel"), Button)
        If cancelButton Is Nothing Then
            cancelButton = New Button()
            cancelButton.Name = "BtModernCancel"
            AddHandler cancelButton.Click, AddressOf BtCancel_Click
            Controls.Add(cancelButton)
        End If
        ' The Save button spans 400 to 475, so Cancel starts 6 pixels later and ends at 545,
        ' inside the 560 pixel client width.
        cancelButton.SetBounds(481, 754, 64, 28)
        cancelButton.Text = "Cancel"
        cancelButton.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular)
        cancelButton.BackColor = Color.White
        cancelButton.ForeColor = Color.Black
        cancelButton.UseVisualStyleBackColor = False
        cancelButton.BringToFront()
    End Sub

    ''' <summary>
    ''' The parameter is typed as Control, so reflection is used to reach Image, TextAlign and
    ''' TextImageRelation. Each of these is set only when the actual control type has a writable
    ''' property of that name.
    ''' </summary>
    Private Sub StyleFacilityButton(bt As Control, text As String, x As Integer, y As Integer, w As Integer, h As Integer, isPrimary As Boolean)
        bt.Location = New Point(x, y)
        bt.Size = New Size(w, h)
        bt.Text = text
        bt.Font = New Font("Segoe UI", 8.25F, If(isPrimary, FontStyle.Bold, FontStyle.Regular))
        bt.BackColor = If(isPrimary, Color.FromArgb(22, 83, 154), Color.White)
        bt.ForeColor = If(isPrimary, Color.White, Color.Black)
        ' Any failure while setting a property through reflection is swallowed, so the location,
        ' size, text and colours set above still take effect.
        Try
            Dim imageProp = bt.GetType().GetProperty("Image")
            If imageProp IsNot Nothing AndAlso imageProp.CanWrite Then
                imageProp.SetValue(bt, Nothing, Nothing)
            End If
            Dim textAlignProp = bt.GetType().GetProperty("TextAlign")
            If textAlignProp IsNot Nothing AndAlso textAlignProp.CanWrite Then
                textAlignProp.SetValue(bt, ContentAlignment.MiddleCenter, Nothing)
            End If
            Dim textImageRelationProp = bt.GetType().GetProperty("TextImageRelation")
            If textImageRelationProp IsNot Nothing AndAlso textImageRelationProp.CanWrite Then
                textImageRelationProp.SetValue(bt, TextImageRelation.Overlay, Nothing)
            End If
        Catch
        End Try
    End Sub

    Private Sub StyleFacilitySection(grp As GroupBox, title As String, x As Integer, y As Integer, w As Integer, h As Integer, headerBack As Color, headerText As Color, borderColor As Color)
        grp.SetBounds(x, y, w, h)
        ' The group box caption is cleared because the coloured header label created below shows
        ' the title instead.
        grp.Text = ""
        grp.BackColor = Color.White
        grp.ForeColor = Color.Black
        grp.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular)

        ' The label name is derived from the group name, so each section owns exactly one header
        ' and repeated styling finds and updates it.
        Dim headerName As String = "LbModernHeader_" & grp.Name
        Dim header As Label = TryCast(grp.Controls(headerName), Label)
        If header Is Nothing Then
            header = New Label()
            header.Name = headerName
            grp.Controls.Add(header)
        End If
        ' The header is inset by one pixel on each side. For a section width of 528 the label is
        ' 526 wide, which leaves the 1 pixel border visible.
        header.SetBounds(1, 1, w - 2, 24)
        header.BackColor = headerBack
        header.ForeColor = headerText
        header.Font = New Font("Segoe UI", 8.25F, FontStyle.Bold)
        header.TextAlign = ContentAlignment.MiddleLeft
        header.Padding = New Padding(12, 0, 0, 0)
        header.Text = title
        header.BringToFront()
    End Sub

    Private Sub StyleFacilityLabel(ctl As Control)
        ctl.Font = New Font("Segoe UI", 8.25F, FontStyle.Regular)
        ctl.ForeColor = Color.FromArgb(55, 68, 86)
        ctl.BackColor = Color.Transparent
    End Sub

    Private Sub StyleFacilityInput(ctl As Control, inputBack As Color)
        ctl.Font = New Font("Segoe UI", 8.25F, FontStyle.Bold)
        ctl.BackColor = inputBack
    End Sub

    ''' <summary>
    ''' Coordinates are relative to GroupBox1. The header label occupies y 1 to 25, so the first row
    ''' of labels starts at 38, below it.
    ''' </summary>
    Private Sub LayoutFacilityDataSection(inputBack As Color)
        Label1.SetBounds(16, 38, 110, 18)
        TxCode.SetBounds(16, 56, 110, 24)
        Label2.SetBounds(136, 38, 170, 18)
        TxFacility.SetBounds(136, 56, 374, 24)

        Label13.SetBounds(16, 91, 110, 18)
        CmServPl.SetBounds(16, 109, 110, 24)
        Label17.SetBounds(136, 91, 160, 18)
        TxAddress.SetBounds(136, 109, 374, 24)

        Label18.SetBounds(16, 145, 110, 18)
        TxCity.SetBounds(16, 163, 252, 24)
        Label16.SetBounds(278, 145, 80, 18)
        CmStates.SetBounds(278, 163, 80, 24)
        Label14.SetBounds(368, 145, 80, 18)
        TxZip.SetBounds(368, 163, 128, 24)

        Label15.SetBounds(16, 201, 110, 18)
        TxPhone.SetBounds(16, 219, 234, 24)
        Label19.SetBounds(266, 201, 80, 18)
        TxFax.SetBounds(266, 219, 244, 24)
        ' Only controls listed in these two arrays get the label or input styling. A new field
        ' must be added to the matching array as well as being laid out.
        For Each ctl As Control In {Label1, Label2, Label13, Label17, Label18, Label16, Label14, Label15, Label19}
            StyleFacilityLabel(ctl)
        Next
        For Each ctl As Control In {TxCode, TxFacility, CmServPl, TxAddress, TxCity, CmStates, TxZip, TxPhone, TxFax}
            StyleFacilityInput(ctl, inputBack)
        Next
    End Sub

    Private Sub LayoutFacilityCredentialsSection(inputBack As Color)
        LbNPI.SetBounds(16, 40, 90, 18)
        TxFacNPI.SetBounds(16, 58, 154, 24)
        LbCommercial.SetBounds(180, 40, 110, 18)
        TxCommercial.SetBounds(180, 58, 154, 24)
        BsLabel3.SetBounds(344, 40, 90, 18)
        TxTaxIDPayTo.SetBounds(344, 58, 150, 24)

        lbLocation.SetBounds(16, 96, 120, 18)
        TxLocationNo.SetBounds(16, 114, 174, 24)
        Label4.SetBounds(200, 96, 110, 18)
        TxStateNo.SetBounds(200, 114, 174, 24)
        RbSSN.SetBounds(386, 95, 52, 22)
        RbEIN.SetBounds(438, 95, 52, 22)
        ChIsInstitutional.SetBounds(386, 119, 140, 22)
        ' The RbSSN, RbEIN and ChIsInstitutional controls are positioned but are in neither array,
        ' so they keep the form-wide font and colours.
        For Each ctl As Control In {LbNPI, LbCommercial, BsLabel3, lbLocation, Label4}
            StyleFacilityLabel(ctl)
        Next
        For Each ctl As Control In {TxFacNPI, TxCommercial, TxTaxIDPayTo, TxLocationNo, TxStateNo}
            StyleFacilityInput(ctl, inputBack)
        Next
    End Sub

    Private Sub LayoutFacilityPayToSection(inputBack As Color)
        BsLabel11.SetBounds(16, 38, 90, 18)
        TxPName.SetBounds(16, 56, 494, 24)
        BsLabel1.SetBounds(16, 92, 90, 18)
        TxPAddress.SetBounds(16, 110, 494, 24)

        BsLabel7.SetBounds(16, 147, 90, 18)
        TxPCity.SetBounds(16, 165, 252, 24)
        BsLabel2.SetBounds(278, 147, 80, 18)
        CmPStates.SetBounds(278, 165, 80, 24)
        BsLabel6.SetBounds(368, 147, 80, 18)
        TxPZip.SetBounds(368, 165, 128, 24)

        BsLabel8.SetBounds(16, 202, 90, 18)
        TxPNPI.SetBounds(16, 220, 154, 24)
        BsLabel5.SetBounds(180, 202, 90, 18)
        TxPPhone.SetBounds(180, 220, 154, 24)
        BsLabel4.SetBounds(344, 202, 90, 18)
        TxPFax.SetBounds(344, 220, 166, 24)
        ' Coordinates are relative to GroupBox2 and follow the same row pattern as the facility
        ' data section.
        For Each ctl As Control In {BsLabel11, BsLabel1, BsLabel7, BsLabel2, BsLabel6, BsLabel8, BsLabel5, BsLabel4}
            StyleFacilityLabel(ctl)
        Next
        For Each ctl As Control In {TxPName, TxPAddress, TxPCity, CmPStates, TxPZip, TxPNPI, TxPPhone, TxPFax}
            StyleFacilityInput(ctl, inputBack)
        Next
    End Sub

    ' Установка фокуса после загрузки формы
    Private Sub FormShown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Resets the wait cursor set in FormNew. Focus then goes to the code field for a new
        ' record and to the facility name when editing.
        Me.Cursor = Cursors.Default
        If Mode = Main.C_NEW Then
            TxCode.Focus()
        Else
            TxFacility.Focus()
        End If
    End Sub

    ' Установка прав на доступ к элементам формы
    Private Sub SetControls()
        ' Runs only when the user lacks the ENSETUP right. It disables BtSave and the facility
        ' data fields listed below. The pay-to section, TxCommercial, TxTaxIDPayTo and the SSN/EIN
        ' and institutional options are not part of this list.
        If Not Main.SC.GetRight("ENSETUP").CanAccess Then
            BtSave.Enabled = False
            TxAddress.Enabled = False
            TxCity.Enabled = False
            TxCode.Enabled = False
            TxFacility.Enabled = False
            TxFacNPI.Enabled = False
            TxFax.Enabled = False
            TxStateNo.Enabled = False
            TxLocationNo.Enabled = False
            TxPhone.Enabled = False
            TxZip.Enabled = False
            CmServPl.Enabled = False
            CmStates.Enabled = False
        End If
    End Sub

    Function CheckSimilarityBeforeSave() As Boolean
        Dim datatable As DataTable = Main.DM.GetDataTable("SELECT * FROM FACILITY")
        For Each row As DataRow In datatable.Rows
            If row("CODE").ToString().Trim() = TxCode.Text.ToString().Trim() Then
                MsgBox(1)
            End If
        Next
        Return True
    End Function

    ' Сохраняем изменения по заявке
    Private Sub BtSave_Click(sender As Object, e As EventArgs) _
    Handles BtSave.Click
        ' A blank code stops the save silently, only moving focus, and before any field is written
        ' to the row.
        If Trim(TxCode.Text) = "" Then
            TxCode.Focus()
            Exit Sub
        End If

        ' Every field is copied into rwFacility before the code uniqueness check. If the check
        ' fails, the row already holds the edits but nothing is saved, and the next click rewrites
        ' them.
        rwFacility("CODE") = TxCode.Text
        rwFacility("FACILITY") = TxFacility.Text

        rwFacility("FACNPI") = TxFacNPI.Text
        rwFacility("STATENO") = TxStateNo.Text
        rwFacility("LOCATIONNO") = TxLocationNo.Text

        rwFacility("ADDRESS") = TxAddress.Text
        rwFacility("CITY") = TxCity.Text
        rwFacility("IDSTATE") = CmStates.Value
        rwFacility("ZIP") = TxZip.Text
        ' The zip control carries the extension separately in TextExt, which is stored in ZIPEXT;
        ' PZIPEXT is stored the same way below.
        rwFacility("ZIPEXT") = TxZip.TextExt
        rwFacility("PHONE") = TxPhone.Value
        rwFacility("FAX") = TxFax.Value
        rwFacility("IDSERVPL") = CmServPl.Value
        rwFacility("COMMERCID") = TxCommercial.Text

        ' Pay-to text fields are trimmed before they are stored. The facility text fields above
        ' are stored exactly as typed.
        rwFacility("PNAME") = TxPName.Text.Trim()
        rwFacility("PADDRESS") = TxPAddress.Text.Trim()
        rwFacility("PCITY") = TxPCity.Text.Trim()
        rwFacility("PIDSTATE") = CmPStates.Value
        rwFacility("PZIP") = TxPZip.Text.Trim()
        rwFacility("PZIPEXT") = TxPZip.TextExt.Trim()
        rwFacility("PPHONE") = TxPPhone.Value
        rwFacility("PFAX") = TxPFax.Value

        rwFacility("PTAXID") = TxTaxIDPayTo.Text.Trim()
        ' Stores True only when EIN is selected, so the SSN choice is stored as False.
        rwFacility("PISEIN") = IIf(RbEIN.Checked, True, False)
        rwFacility("PNPI") = TxPNPI.Text.Trim()
        rwFacility("INSTITUTE") = ChIsInstitutional.Checked

        ' The same check runs in both modes. Only the id argument differs, 0 for a new record and
        ' IdCur when editing, along with the message title.
        If Mode = Main.C_NEW Then
            If Main.DM.Facility.ValueIsNotUnique( _
             "CODE", Trim(TxCode.Text), 0) Then
                MsgBox("Code " + Trim(TxCode.Text) + _
                       " already exist, please enter another", _
                Main.CStl(MsgBoxStyle.Exclamation), _
                "Save New Facility")
                TxCode.Focus()
                Exit Sub
            End If
        Else
            If Main.DM.Facility.ValueIsNotUnique( _
             "CODE", Trim(TxCode.Text), IdCur) Then
                MsgBox("Code " + Trim(TxCode.Text) + _
                       " already exist, please enter another", _
                Main.CStl(MsgBoxStyle.Exclamation), _
                "Edit New Facility")
                TxCode.Focus()
                Exit Sub
            End If
        End If

        ' SaveRowById returns an id that replaces IdCur. After a new record is saved,
        ' GetFacilityID therefore returns the stored record's id.
        IdCur = Main.DM.Facility.SaveRowById(rwFacility, IdCur)
        Main.RF.RefreshData(Main.RF.C_Facility, 1)
        ' Setting OK before Close lets the caller tell a save apart from BtCancel, which closes
        ' without setting a result.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ' Закрыть форму
    Private Sub BtCancel_Click(sender As Object, e As EventArgs) _
    Handles BtCancel.Click
        Close()
    End Sub

    Private Sub TxZip_ValueChanged(ByRef data As bsLookUpControl.bsLookUpResultData) _
    Handles TxZip.ValueChanged
        ' Looks up the zip row by the lookup's value. On a match it overwrites the city and the
        ' state text; when nothing is found the fields keep what the user typed.
        Dim zipcodeData As DataRow = Main.DM.ZipCodes.GetRowById2(data.Value)
        If zipcodeData IsNot Nothing Then
            TxCity.Text = CType(zipcodeData("CITY"), String).Trim()
            CmStates.Text = CType(zipcodeData("STATE"), String).Trim()
        End If
    End Sub

    Private Sub TxPZip_ValueChanged(ByRef data As bsLookUpControl.bsLookUpResultData) _
    Handles TxPZip.ValueChanged
        Dim zipcodeData As DataRow = Main.DM.ZipCodes.GetRowById2(data.Value)
        If zipcodeData IsNot Nothing Then
            TxPCity.Text = CType(zipcodeData("CITY"), String).Trim()
            CmPStates.Text = CType(zipcodeData("STATE"), String).Trim()
        End If
    End Sub

    ' Загрузка данных
    Private Sub LoadData()
        ' If no row is returned, every control keeps its designer default.
        rwFacility = Main.DM.Facility.GetRowAddById(IdCur)
        If rwFacility IsNot Nothing Then
            Main.FillTxText(TxCode, FacilityString("CODE"))
            Main.FillTxText(TxFacility, FacilityString("FACILITY"))

            Main.FillTxText(TxFacNPI, FacilityString("FACNPI"))
            Main.FillTxText(TxCommercial, FacilityString("COMMERCID"))

            Main.FillTxText(TxStateNo, FacilityString("STATENO"))
            Main.FillTxText(TxLocationNo, FacilityString("LOCATIONNO"))

            Main.FillTxText(TxAddress, FacilityString("ADDRESS"))
            Main.FillTxText(TxCity, FacilityString("CITY"))
            ' Zip values are assigned directly rather than through Main.FillTxText. FacilityString
            ' returns an empty string for DBNull, so Trim cannot fail on a null column.
            TxZip.Text = FacilityString("ZIP").Trim()
            TxZip.TextExt = FacilityString("ZIPEXT").Trim()

            TxPhone.Value = FacilityString("PHONE")
            TxFax.Value = FacilityString("FAX")
            CmServPl.Value = FacilityInt("IDSERVPL")
            CmStates.Value = FacilityInt("IDSTATE")

            Main.FillTxText(TxPName, FacilityString("PNAME"))
            Main.FillTxText(TxPAddress, FacilityString("PADDRESS"))
            Main.FillTxText(TxPCity, FacilityString("PCITY"))
            Main.FillTxText(TxPNPI, FacilityString("PNPI"))
            CmPStates.Value = FacilityInt("PIDSTATE")
            TxPZip.Text = FacilityString("PZIP").Trim()
            TxPZip.TextExt = FacilityString("PZIPEXT").Trim()
            TxPPhone.Value = FacilityString("PPHONE")
            TxPFax.Value = FacilityString("PFAX")

            Main.FillTxText(TxTaxIDPayTo, FacilityString("PTAXID"))
            ' A null PISEIN counts as False. For example, a row with PISEIN null gives RbEIN
            ' unchecked and RbSSN checked, so exactly one option is always selected after loading.
            RbEIN.Checked = Not rwFacility.IsNull("PISEIN") AndAlso CType(rwFacility("PISEIN"), Boolean)
            RbSSN.Checked = Not RbEIN.Checked
            ChIsInstitutional.Checked = Not rwFacility.IsNull("INSTITUTE") AndAlso CType(rwFacility("INSTITUTE"), Boolean)
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string when there is no row or the column is DBNull; otherwise it converts
    ''' the value to String.
    ''' </summary>
    Private Function FacilityString(fieldName As String) As String
        If rwFacility Is Nothing OrElse TypeOf rwFacility(fieldName) Is DBNull Then Return ""
        Return CType(rwFacility(fieldName), String)
    End Function

    ''' <summary>
    ''' Returns 0 when there is no row or the column is DBNull. For example, an empty IDSTATE sets
    ''' CmStates.Value to 0.
    ''' </summary>
    Private Function FacilityInt(fieldName As String) As Integer
        If rwFacility Is Nothing OrElse TypeOf rwFacility(fieldName) Is DBNull Then Return 0
        Return CType(rwFacility(fieldName), Integer)
    End Function

    ''' <summary>
    ''' Read by the caller after the dialog closes. It holds the id from the constructor, or the id
    ''' returned by SaveRowById after a save.
    ''' </summary>
    Public Function GetFacilityID() As Integer
        Return IdCur
    End Function

    Private Sub FormHandleDestroyed(sender As Object, e As EventArgs) _
     Handles Me.HandleDestroyed
        ' Passes this form to Main.RF.Close when its window handle is destroyed, which happens
        ' whichever way the form is closed.
        Main.RF.Close(Me)
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub

    Private Sub Label13_Click(sender As Object, e As EventArgs) Handles Label13.Click

    End Sub

End Class
