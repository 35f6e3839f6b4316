' Edits one clearinghouse record held in a DataRow: construction adds any missing SFTP columns to
' the MEDICARE table, loads the row for the given ID into the controls, and then rearranges the
' designer layout into three stacked sections that hide many fields without clearing their values.
' Checkbox and type changes all go through SetControls, which enables each optional text box only
' when its paired checkbox is ticked and enables all SFTP inputs only while the Active box is
' ticked. Saving requires a receiver name and derives a code when it is blank. It then copies
' every control, hidden or not, back into the row, saves it by ID, and for a row flagged DEFMED
' also copies the receiver fields into SI. The test button builds an SFTP client from the unsaved
' field values and shows its log. IsLoaded is set only after loading, so that the change handlers
' fired while the controls are filled do not call SetControls early.
Partial Public Class FrMedicareEdit

    ''' <summary>
    ''' Row being edited: FormNew fills it and BtSave_Click writes every field back into it. When it
    ''' is Nothing, FormNew leaves the controls empty and IsLoaded unset.
    ''' </summary>
    Private rwMedicare As DataRow
    ''' <summary>
    ''' Record ID: 0 when the form is opened for a new record. After a save it is replaced by the
    ''' value SaveRowById returns.
    ''' </summary>
    Dim CurID As Integer
    ''' <summary>
    ''' Only the ID constructor assigns this. FormNew reads it to pick the window caption.
    ''' </summary>
    Private Mode As Integer


    ''' <summary>
    ''' Leaves CurID at 0 and Mode at its default, so FormNew fetches the row for ID 0.
    ''' </summary>
    Sub New()
        InitializeComponent()
        FormNew()
    End Sub

    ''' <summary>
    ''' ID 0 selects new mode and any other ID selects edit mode. Mode must be set before FormNew,
    ''' which reads it, and InitializeComponent must run first because FormNew fills the designer
    ''' controls.
    ''' </summary>
    Sub New(ByVal lcCurId As Integer)
        CurID = lcCurId
        If CurID = 0 Then
            Mode = C_NEW
        Else
            Mode = C_EDIT
        End If
        InitializeComponent()
        FormNew()

    End Sub

    ''' <summary>
    ''' Loads the row into the controls, applies the permission lock and the custom layout, and only
    ''' then marks the form loaded and syncs enabled states.
    ''' </summary>
    Private Sub FormNew()
        If Me.Mode = C_NEW Then
            Me.Text = "Edit New " & C_MEDICARE & " Data"
        Else
            Me.Text = "Edit " & C_MEDICARE & " Data"
        End If

        ' Runs before the row is fetched, so the ALTER statements for the SFTP columns have
        ' already been issued when the row is read.
        EnsureMedicareSftpColumns()
        rwMedicare = DM.Medicare.GetRowAddById(CurID)

        If Not rwMedicare Is Nothing Then

            ' The list is reloaded before its Value is assigned from TYPE below.
            CmType.ReloadData()
            FillTxText(TxCode, rwMedicare("CODE"))
            FillTxText(TxReceiver, rwMedicare("RECEIVER"))
            FillTxText(TxReceiverId, rwMedicare("RECEIVERID"))
            FillTxText(TxSubmitter, rwMedicare("SUBMITTER"))

            CmType.Value = CInt(rwMedicare("TYPE"))
            If CBool(rwMedicare("DEFMED")) = True Then
                LbDefMedicare.Visible = True
            End If

            ' The IS004010 flag is shown only for the test-data type; any other type shows it
            ' unticked, which matches how BtSave_Click stores it.
            If CmType.Value = C_ID_MEDTYPETESTDATA Then
                ChIs004010.Checked = CBool(rwMedicare("IS004010"))
            Else
                ChIs004010.Checked = False
            End If

            ChIsWebUrl.Checked = CBool(rwMedicare("ISWEBURL"))
            FillTxText(TxWebUrl, CStr(rwMedicare("WEBURL")), 60)

            ChIsQualCode.Checked = CBool(rwMedicare("ISQUALCODE"))
            FillTxText(TxQualCode, rwMedicare("QUALCODE"))

            ChIsSendCode.Checked = CBool(rwMedicare("ISSENDCODE"))
            FillTxText(TxSendCode, rwMedicare("SENDCODE"))

            ChIsVendCode.Checked = CBool(rwMedicare("ISVENDCODE"))
            FillTxText(TxVendCode, rwMedicare("VENDCODE"))

            ChIsGS03.Checked = CBool(rwMedicare("ISGS03"))
            FillTxText(TxGS03, rwMedicare("GS03"))

            ChIsLoop1000.Checked = CBool(rwMedicare("ISLOOP1000"))
            FillTxText(TxLoop1000, rwMedicare("LOOP1000"))

            ChIsLoop1000A.Checked = CBool(rwMedicare("ISLP1000A"))
            FillTxText(TxLoop1000A, rwMedicare("LOOP1000A"))

            CmISA07Value.Text = CStr(rwMedicare("ISA07VALUE"))

            ChIsShowZeroOnClaimLevel.Checked = CBool(rwMedicare("ISZEROCLM"))
            ChIsShowZeroOnServiceLineLevel.Checked = CBool(rwMedicare("ISZEROSVC"))

            ' Without access to ENSETUP, Save is disabled along with most inputs, so the form can
            ' be viewed but not changed.
            If SC.GetRight("ENSETUP").CanAccess = False Then
                BtSave.Enabled = False

                TxCode.Enabled = False
                TxReceiver.Enabled = False
                TxWebUrl.Enabled = False

                TxCode.Enabled = False
                TxReceiver.Enabled = False
                TxReceiverId.Enabled = False
                TxSubmitter.Enabled = False
                TxQualCode.Enabled = False
                TxSendCode.Enabled = False
                TxVendCode.Enabled = False
                CmType.Enabled = False
                ChIsWebUrl.Enabled = False
                ChIsQualCode.Enabled = False
                ChIsSendCode.Enabled = False
                ChIsVendCode.Enabled = False
                ChIs004010.Enabled = False
                CmISA07Value.Enabled = False

                ChIsLoop1000.Enabled = False
                ChIsLoop1000A.Enabled = False
                TxLoop1000.Enabled = False
                TxLoop1000A.Enabled = False
            End If

            ' GetBooleanValue maps a NULL flag to False. The string columns use ToString, which
            ' turns DBNull into empty text, so a row saved before these columns existed shows
            ' blank SFTP fields.
            ChFTPActive.Checked = GetBooleanValue(rwMedicare("ISFTPACTIVE"))
            TxFTP_Host.Text = rwMedicare("FTPHOST").ToString.Trim
            TxFTP_Password.Text = rwMedicare("FTPPASSWORD").ToString.Trim
            TxFTP_Port.Text = rwMedicare("FTPPORT").ToString.Trim
            TxFTP_Username.Text = rwMedicare("FTPUSERNAME").ToString.Trim
            TxFTP_SendFromFolder.Text = rwMedicare("FTPSENDFROMFOLDER").ToString.Trim
            TxFTP_SendToFolder.Text = rwMedicare("FTPSENDTOFOLDER").ToString.Trim
            TxFTP_RcvFileFolder.Text = rwMedicare("FTPRCVFILEFOLDER").ToString.Trim

            ' The layout is applied after the values are loaded. It only moves, restyles and hides
            ' controls, so the loaded values stay in place to be saved.
            ApplySimplifiedClearinghouseLayout()

            ' From here on the checkbox and type handlers call SetControls. The explicit call
            ' brings every dependent control in line with the loaded values at once.
            IsLoaded = True
            SetControls()

        End If
    End Sub

    ''' <summary>
    ''' Checks and adds each SFTP column in turn. Any failure is swallowed here and inside
    ''' EnsureMedicareColumn, so the form still opens when the schema cannot be changed.
    ''' </summary>
    Private Sub EnsureMedicareSftpColumns()
        Try
            ' The flag is NOT NULL with default 0, so existing rows read as inactive. The other
            ' columns are nullable, so existing rows get NULL, which FormNew shows as empty text.
            EnsureMedicareColumn("ISFTPACTIVE", "TINYINT NOT NULL DEFAULT 0")
            EnsureMedicareColumn("FTPHOST", "VARCHAR(70) NULL")
            EnsureMedicareColumn("FTPUSERNAME", "VARCHAR(70) NULL")
            EnsureMedicareColumn("FTPPASSWORD", "VARCHAR(70) NULL")
            EnsureMedicareColumn("FTPPORT", "VARCHAR(70) NULL")
            EnsureMedicareColumn("FTPSENDFROMFOLDER", "VARCHAR(99) NULL")
            EnsureMedicareColumn("FTPSENDTOFOLDER", "VARCHAR(99) NULL")
            EnsureMedicareColumn("FTPRCVFILEFOLDER", "VARCHAR(99) NULL")
        Catch ex As Exception
            ' Existing databases may not have these columns until schema migration is applied.
        End Try
    End Sub

    ''' <summary>
    ''' Asks the table for a column matching the name; a Nothing or empty result counts as absent
    ''' and triggers ALTER TABLE. For example, the first run on an old table adds FTPHOST, and the
    ''' next run finds one matching row and skips it. Errors are ignored, and the view is disposed
    ''' in Finally on both paths.
    ''' </summary>
    Private Sub EnsureMedicareColumn(ByVal columnName As String, ByVal columnDefinition As String)
        Dim dvColumns As DataView = Nothing
        Try
            dvColumns = DM.GetData("SHOW COLUMNS FROM MEDICARE LIKE '" & columnName & "'")
            If dvColumns Is Nothing OrElse dvColumns.Count = 0 Then
                DM.Execute("ALTER TABLE MEDICARE ADD COLUMN " & columnName & " " & columnDefinition)
            End If
        Catch ex As Exception
            ' Ignore schema verification errors and let the form continue.
        Finally
            If Not dvColumns Is Nothing Then
                dvColumns.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Restores the normal cursor and puts focus on the receiver name, the one field BtSave_Click
    ''' requires.
    ''' </summary>
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        TxReceiver.Focus()
    End Sub

    ''' <summary>
    ''' Nothing or DBNull give False; otherwise CBool applies, so a stored 0 gives False and any
    ''' other number gives True.
    ''' </summary>
    Private Function GetBooleanValue(ByVal value As Object) As Boolean
        If value Is Nothing OrElse IsDBNull(value) Then
            Return False
        End If
        Return CBool(value)
    End Function

    ''' <summary>
    ''' Rebuilds the screen from top to bottom: header labels, the clearinghouse group, the SFTP
    ''' group, an advanced strip holding two checkboxes, and a footer with Save and Cancel. Hidden
    ''' controls keep their values, and BtSave_Click still writes them.
    ''' </summary>
    Private Sub ApplySimplifiedClearinghouseLayout()
        Me.BackColor = Color.FromArgb(244, 248, 252)
        Me.ClientSize = New System.Drawing.Size(706, 705)
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog

        ' The extra labels, panels and buttons are created together only when PnModernHeader is
        ' Nothing. The code below uses all of them, so this block must run whenever the header is
        ' missing.
        If PnModernHeader Is Nothing Then
            PnModernHeader = New System.Windows.Forms.Panel()
            LbHeaderTitle = New System.Windows.Forms.Label()
            LbHeaderSubtitle = New System.Windows.Forms.Label()
            LbHeaderIcon = New System.Windows.Forms.Label()
            PnModernFooter = New System.Windows.Forms.Panel()
            LbClearinghouseSection = New System.Windows.Forms.Label()
            LbSftpSection = New System.Windows.Forms.Label()
            LbAdvancedSection = New System.Windows.Forms.Label()
            LbSftpHelp = New System.Windows.Forms.Label()
            LbSshDefault = New System.Windows.Forms.Label()
            LbUploadFolderHelp = New System.Windows.Forms.Label()
            LbDownloadFolderHelp = New System.Windows.Forms.Label()
            BtUploadFolderBrowse = New System.Windows.Forms.Button()
            BtDownloadFolderBrowse = New System.Windows.Forms.Button()
            ' Header and section labels go on the form itself, while the help labels and extra
            ' browse buttons go into BsGroupBox2, so their bounds below are relative to that
            ' group.
            Me.Controls.Add(PnModernFooter)
            Me.Controls.Add(LbHeaderIcon)
            Me.Controls.Add(LbHeaderTitle)
            Me.Controls.Add(LbHeaderSubtitle)
            Me.Controls.Add(LbClearinghouseSection)
            Me.Controls.Add(LbSftpSection)
            Me.Controls.Add(LbAdvancedSection)
            BsGroupBox2.Controls.Add(LbSftpHelp)
            BsGroupBox2.Controls.Add(LbSshDefault)
            BsGroupBox2.Controls.Add(LbUploadFolderHelp)
            BsGroupBox2.Controls.Add(LbDownloadFolderHelp)
            BsGroupBox2.Controls.Add(BtUploadFolderBrowse)
            BsGroupBox2.Controls.Add(BtDownloadFolderBrowse)
        End If

        ' SetChildIndex 0 places the new group at the front of the form's z-order.
        If BsGroupBox3 Is Nothing Then
            BsGroupBox3 = New BsGroupBox()
            BsGroupBox3.Text = "Advanced"
            Me.Controls.Add(BsGroupBox3)
            Me.Controls.SetChildIndex(BsGroupBox3, 0)
        End If

        ' The panel stays hidden; the icon, title and subtitle labels are form children and are
        ' drawn directly.
        PnModernHeader.Visible = False

        LbHeaderIcon.SetBounds(20, 34, 42, 42)
        LbHeaderIcon.Text = "▦"
        LbHeaderIcon.TextAlign = ContentAlignment.MiddleCenter
        LbHeaderIcon.Font = New Font("Segoe UI", 20.0!, FontStyle.Bold)
        LbHeaderIcon.ForeColor = Color.FromArgb(0, 100, 190)
        LbHeaderIcon.BackColor = Color.FromArgb(225, 242, 255)

        LbHeaderTitle.SetBounds(78, 36, 350, 24)
        LbHeaderTitle.Text = "Edit Clearinghouse Data"
        LbHeaderTitle.Font = New Font("Segoe UI", 15.0!, FontStyle.Bold)
        LbHeaderTitle.ForeColor = Color.FromArgb(11, 49, 102)
        LbHeaderTitle.BackColor = Color.Transparent
        LbHeaderTitle.TextAlign = ContentAlignment.MiddleLeft

        LbHeaderSubtitle.SetBounds(79, 61, 360, 18)
        LbHeaderSubtitle.Text = "Update clearinghouse and SFTP connection information."
        LbHeaderSubtitle.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)
        LbHeaderSubtitle.ForeColor = Color.FromArgb(94, 117, 155)
        LbHeaderSubtitle.BackColor = Color.Transparent
        LbHeaderSubtitle.TextAlign = ContentAlignment.MiddleLeft

        LbClearinghouseSection.SetBounds(42, 98, 220, 18)
        StyleSectionLabel(LbClearinghouseSection, "▦  CLEARINGHOUSE")

        LbSftpSection.SetBounds(42, 292, 220, 18)
        StyleSectionLabel(LbSftpSection, "♢  SFTP SETTINGS")

        LbAdvancedSection.SetBounds(42, 598, 220, 18)
        StyleSectionLabel(LbAdvancedSection, "⚙  ADVANCED")

        ' Vertical stacking: group 1 spans y 90 to 274, group 2 spans 284 to 576, group 3 spans
        ' 592 to 636, and the footer spans 650 to 705, which is exactly the 705-pixel client
        ' height set above.
        BsGroupBox1.Text = ""
        BsGroupBox1.Location = New System.Drawing.Point(21, 90)
        BsGroupBox1.Size = New System.Drawing.Size(664, 184)
        BsGroupBox1.BackColor = Color.White

        Label2.Location = New System.Drawing.Point(20, 24)
        Label2.Size = New System.Drawing.Size(160, 18)
        Label2.Text = "Name of Receiver  *"
        StyleFieldLabel(Label2)
        TxReceiver.Location = New System.Drawing.Point(20, 43)
        TxReceiver.Size = New System.Drawing.Size(624, 20)
        StyleField(TxReceiver)

        Label3.Location = New System.Drawing.Point(20, 77)
        Label3.Size = New System.Drawing.Size(140, 18)
        Label3.Text = "Receiver ID  *"
        StyleFieldLabel(Label3)
        TxReceiverId.Location = New System.Drawing.Point(20, 96)
        TxReceiverId.Size = New System.Drawing.Size(304, 20)
        StyleField(TxReceiverId)

        Label4.Location = New System.Drawing.Point(340, 77)
        Label4.Size = New System.Drawing.Size(140, 18)
        Label4.Text = "Submitter ID  *"
        StyleFieldLabel(Label4)
        TxSubmitter.Location = New System.Drawing.Point(340, 96)
        TxSubmitter.Size = New System.Drawing.Size(304, 20)
        StyleField(TxSubmitter)

        Label6.Location = New System.Drawing.Point(20, 130)
        Label6.Size = New System.Drawing.Size(140, 18)
        Label6.Text = "Type  *"
        StyleFieldLabel(Label6)
        CmType.Location = New System.Drawing.Point(20, 149)
        CmType.Size = New System.Drawing.Size(624, 21)
        CmType.BackColor = Color.FromArgb(248, 251, 255)

        BsGroupBox2.Text = ""
        BsGroupBox2.Location = New System.Drawing.Point(21, 284)
        BsGroupBox2.Size = New System.Drawing.Size(664, 292)
        BsGroupBox2.BackColor = Color.White

        ' Label13 is hidden, and the Active checkbox moves to the top-right corner of the SFTP
        ' group at x 572.
        Label13.Visible = False
        ChFTPActive.Location = New System.Drawing.Point(572, 12)
        ChFTPActive.Text = "Active"
        ChFTPActive.AutoSize = True
        ChFTPActive.ForeColor = Color.FromArgb(28, 150, 84)
        ChFTPActive.BackColor = Color.FromArgb(225, 250, 236)

        Label14.Location = New System.Drawing.Point(20, 25)
        Label14.Size = New System.Drawing.Size(120, 18)
        Label14.Text = "Host  *"
        StyleFieldLabel(Label14)
        TxFTP_Host.Location = New System.Drawing.Point(20, 44)
        TxFTP_Host.Size = New System.Drawing.Size(304, 20)
        StyleField(TxFTP_Host)

        Label18.Location = New System.Drawing.Point(340, 25)
        Label18.Size = New System.Drawing.Size(140, 18)
        Label18.Text = "Send From Folder  *"
        Label18.TextAlign = ContentAlignment.MiddleLeft
        StyleFieldLabel(Label18)
        TxFTP_SendFromFolder.Location = New System.Drawing.Point(340, 44)
        TxFTP_SendFromFolder.Size = New System.Drawing.Size(200, 20)
        StyleField(TxFTP_SendFromFolder)
        ' The send-from box ends at x 540 (340 + 200), leaving room for the 92-pixel button at 552
        ' that still ends at 644, like the full-width fields.
        BtFTP_Browse.Location = New System.Drawing.Point(552, 42)
        BtFTP_Browse.Size = New System.Drawing.Size(92, 24)
        BtFTP_Browse.Text = "Browse"

        Label15.Location = New System.Drawing.Point(20, 82)
        Label15.Size = New System.Drawing.Size(120, 18)
        Label15.Text = "Username  *"
        StyleFieldLabel(Label15)
        TxFTP_Username.Location = New System.Drawing.Point(20, 101)
        TxFTP_Username.Size = New System.Drawing.Size(304, 20)
        StyleField(TxFTP_Username)

        Label19.Location = New System.Drawing.Point(340, 82)
        Label19.Size = New System.Drawing.Size(230, 18)
        Label19.Text = "Upload Folder (Claims Sent)  *"
        Label19.TextAlign = ContentAlignment.MiddleLeft
        StyleFieldLabel(Label19)
        TxFTP_SendToFolder.Location = New System.Drawing.Point(340, 101)
        TxFTP_SendToFolder.Size = New System.Drawing.Size(200, 20)
        StyleField(TxFTP_SendToFolder)
        BtUploadFolderBrowse.SetBounds(552, 99, 92, 24)
        BtUploadFolderBrowse.Text = "Browse"
        ' Unlike BtFTP_Browse, these two buttons are left disabled, and SetControls never changes
        ' them.
        BtUploadFolderBrowse.Enabled = False
        LbUploadFolderHelp.SetBounds(340, 124, 304, 20)
        LbUploadFolderHelp.Text = "This is the folder on the clearinghouse where claims are uploaded."
        StyleHelpLabel(LbUploadFolderHelp)

        Label16.Location = New System.Drawing.Point(20, 145)
        Label16.Size = New System.Drawing.Size(120, 18)
        Label16.Text = "Password  *"
        StyleFieldLabel(Label16)
        TxFTP_Password.Location = New System.Drawing.Point(20, 164)
        TxFTP_Password.Size = New System.Drawing.Size(304, 20)
        StyleField(TxFTP_Password)

        Label20.Location = New System.Drawing.Point(340, 145)
        Label20.Size = New System.Drawing.Size(300, 18)
        Label20.Text = "Download Folder (Responses Received)  *"
        Label20.TextAlign = ContentAlignment.MiddleLeft
        StyleFieldLabel(Label20)
        TxFTP_RcvFileFolder.Location = New System.Drawing.Point(340, 164)
        TxFTP_RcvFileFolder.Size = New System.Drawing.Size(200, 20)
        StyleField(TxFTP_RcvFileFolder)
        BtDownloadFolderBrowse.SetBounds(552, 162, 92, 24)
        BtDownloadFolderBrowse.Text = "Browse"
        BtDownloadFolderBrowse.Enabled = False
        LbDownloadFolderHelp.SetBounds(340, 187, 304, 28)
        LbDownloadFolderHelp.Text = "This is the folder where response files (277, 999, reports) are downloaded from."
        StyleHelpLabel(LbDownloadFolderHelp)

        Label17.Location = New System.Drawing.Point(20, 224)
        Label17.Size = New System.Drawing.Size(120, 18)
        Label17.Text = "Port  *"
        StyleFieldLabel(Label17)
        TxFTP_Port.Location = New System.Drawing.Point(20, 243)
        TxFTP_Port.Size = New System.Drawing.Size(208, 20)
        StyleField(TxFTP_Port)

        ' The port box spans x 20 to 228, and this badge sits just right of it at 236. It matches
        ' GetSftpPort, which falls back to 22.
        LbSshDefault.SetBounds(236, 243, 80, 20)
        LbSshDefault.Text = "SSH default"
        LbSshDefault.TextAlign = ContentAlignment.MiddleCenter
        LbSshDefault.Font = New Font("Segoe UI", 7.5!, FontStyle.Bold)
        LbSshDefault.ForeColor = Color.FromArgb(0, 108, 170)
        LbSshDefault.BackColor = Color.FromArgb(235, 248, 255)

        BtFTP_Test.Location = New System.Drawing.Point(340, 241)
        BtFTP_Test.Size = New System.Drawing.Size(304, 24)
        BtFTP_Test.Text = "Test SFTP Connection"

        LbSftpHelp.SetBounds(20, 266, 624, 20)
        LbSftpHelp.Text = "Fields marked * must be obtained directly from your clearinghouse."
        LbSftpHelp.TextAlign = ContentAlignment.MiddleCenter
        LbSftpHelp.Font = New Font("Segoe UI", 8.0!, FontStyle.Regular)
        LbSftpHelp.ForeColor = Color.FromArgb(0, 105, 170)
        LbSftpHelp.BackColor = Color.FromArgb(235, 248, 255)
        ' Hides the SFTP group's remaining designer labels.
        HideClearinghouseControl(Label21)
        HideClearinghouseControl(Label22)
        HideClearinghouseControl(Label23)
        HideClearinghouseControl(Label24)
        HideClearinghouseControl(Label25)
        HideClearinghouseControl(Label26)

        BsGroupBox3.Text = ""
        BsGroupBox3.Location = New System.Drawing.Point(21, 592)
        BsGroupBox3.Size = New System.Drawing.Size(664, 44)
        BsGroupBox3.TabStop = False
        BsGroupBox3.BackColor = Color.FromArgb(244, 248, 252)
        ' Reparents the two checkboxes into the advanced strip. Their locations are set afterwards
        ' because coordinates are relative to the new parent.
        MoveToAdvanced(ChIsSendCode)
        MoveToAdvanced(ChIsVendCode)
        ChIsSendCode.Location = New System.Drawing.Point(20, 16)
        ChIsSendCode.Text = "Sender Code"
        ChIsSendCode.AutoSize = True
        ChIsVendCode.Location = New System.Drawing.Point(344, 16)
        ChIsVendCode.Text = "Vendor ID Code"
        ChIsVendCode.AutoSize = True

        ' The text boxes paired with the two advanced checkboxes are hidden. Ticking a checkbox
        ' there enables its box in SetControls, but the box keeps only the text loaded from the
        ' row.
        HideClearinghouseControl(LbSenderCode)
        HideClearinghouseControl(TxSendCode)
        HideClearinghouseControl(LbVendCode)
        HideClearinghouseControl(TxVendCode)
        HideClearinghouseControl(Label1)
        HideClearinghouseControl(TxCode)
        HideClearinghouseControl(Label8)
        HideClearinghouseControl(ChIsWebUrl)
        HideClearinghouseControl(TxWebUrl)
        HideClearinghouseControl(Label12)
        HideClearinghouseControl(ChIsGS03)
        HideClearinghouseControl(TxGS03)
        HideClearinghouseControl(Label7)
        HideClearinghouseControl(ChIsQualCode)
        HideClearinghouseControl(TxQualCode)
        HideClearinghouseControl(Label9)
        HideClearinghouseControl(ChIsLoop1000A)
        HideClearinghouseControl(TxLoop1000A)
        HideClearinghouseControl(Label5)
        HideClearinghouseControl(ChIsLoop1000)
        HideClearinghouseControl(TxLoop1000)
        HideClearinghouseControl(Label10)
        HideClearinghouseControl(CmISA07Value)
        HideClearinghouseControl(ChIs004010)
        HideClearinghouseControl(Label11)
        HideClearinghouseControl(ChIsShowZeroOnClaimLevel)
        HideClearinghouseControl(ChIsShowZeroOnServiceLineLevel)
        HideClearinghouseControl(LbDefMedicare)

        ' The footer spans the full 706-pixel width and is anchored to the bottom and sides.
        PnModernFooter.SetBounds(0, 650, Me.ClientSize.Width, 55)
        PnModernFooter.BackColor = Color.White
        PnModernFooter.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        BtCancel.Location = New System.Drawing.Point(562, 660)
        BtCancel.Size = New System.Drawing.Size(112, 34)
        BtCancel.Text = "Cancel"
        StyleFooterButton(BtCancel, False)
        BtSave.Location = New System.Drawing.Point(443, 660)
        BtSave.Size = New System.Drawing.Size(106, 34)
        BtSave.Text = "Save"
        StyleFooterButton(BtSave, True)

        ' Save and Cancel at y 660 lie inside the footer's bounds from 650 to 705 but are form
        ' children. Bringing them and the header labels to the front keeps the panel and groups
        ' from covering them.
        LbHeaderIcon.BringToFront()
        LbHeaderTitle.BringToFront()
        LbHeaderSubtitle.BringToFront()
        BtSave.BringToFront()
        BtCancel.BringToFront()
    End Sub

    ''' <summary>
    ''' Shared look for the small bold captions above each input.
    ''' </summary>
    Private Sub StyleFieldLabel(ByVal label As System.Windows.Forms.Label)
        label.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        label.ForeColor = Color.FromArgb(101, 121, 153)
        label.BackColor = Color.Transparent
        label.TextAlign = ContentAlignment.MiddleLeft
    End Sub

    ''' <summary>
    ''' Sets the text too, because each section caption is built only here.
    ''' </summary>
    Private Sub StyleSectionLabel(ByVal label As System.Windows.Forms.Label, ByVal text As String)
        label.Text = text
        label.Font = New Font("Segoe UI", 8.0!, FontStyle.Bold)
        label.ForeColor = Color.FromArgb(93, 116, 150)
        label.BackColor = Color.Transparent
        label.TextAlign = ContentAlignment.MiddleLeft
    End Sub

    ''' <summary>
    ''' Top-left alignment lets a two-line help text, such as the 28-pixel download hint, wrap
    ''' downward.
    ''' </summary>
    Private Sub StyleHelpLabel(ByVal label As System.Windows.Forms.Label)
        label.Font = New Font("Segoe UI", 7.5!, FontStyle.Regular)
        label.ForeColor = Color.FromArgb(105, 122, 145)
        label.BackColor = Color.Transparent
        label.TextAlign = ContentAlignment.TopLeft
    End Sub

    ''' <summary>
    ''' Flat border and light fill for every SFTP and clearinghouse text box.
    ''' </summary>
    Private Sub StyleField(ByVal textBox As System.Windows.Forms.TextBox)
        textBox.BorderStyle = BorderStyle.FixedSingle
        textBox.BackColor = Color.FromArgb(248, 251, 255)
        textBox.ForeColor = Color.FromArgb(38, 54, 78)
        textBox.Font = New Font("Segoe UI", 9.0!, FontStyle.Regular)
    End Sub

    ''' <summary>
    ''' Primary gets a blue fill with a matching border, and secondary gets white with a light gray
    ''' border. The type checks let any Control be passed; for a non-button only the colors apply.
    ''' </summary>
    Private Sub StyleFooterButton(ByVal button As System.Windows.Forms.Control, ByVal isPrimary As Boolean)
        If TypeOf button Is System.Windows.Forms.ButtonBase Then
            CType(button, System.Windows.Forms.ButtonBase).FlatStyle = FlatStyle.Flat
        End If
        If isPrimary Then
            button.BackColor = Color.FromArgb(0, 144, 211)
            button.ForeColor = Color.White
            If TypeOf button Is Button Then
                CType(button, Button).FlatAppearance.BorderColor = Color.FromArgb(0, 144, 211)
            End If
        Else
            button.BackColor = Color.White
            button.ForeColor = Color.FromArgb(65, 78, 98)
            If TypeOf button Is Button Then
                CType(button, Button).FlatAppearance.BorderColor = Color.FromArgb(210, 220, 232)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Calling it again is harmless, because a control already inside BsGroupBox3 is not moved. It
    ''' is detached from its current parent before being added, and it is always made visible, even
    ''' if it was hidden before.
    ''' </summary>
    Private Sub MoveToAdvanced(ByVal ctl As System.Windows.Forms.Control)
        If ctl.Parent IsNot BsGroupBox3 Then
            If Not ctl.Parent Is Nothing Then
                ctl.Parent.Controls.Remove(ctl)
            End If
            BsGroupBox3.Controls.Add(ctl)
        End If
        ctl.Visible = True
    End Sub

    ''' <summary>
    ''' Hides the control and drops it from tab order. Enabled and the value are untouched, so saved
    ''' data is unaffected.
    ''' </summary>
    Private Sub HideClearinghouseControl(ByVal ctl As System.Windows.Forms.Control)
        ctl.Visible = False
        ctl.TabStop = False
    End Sub

    ''' <summary>
    ''' Derives every dependent Enabled state from current values. For example, with Active
    ''' unticked, all SFTP text boxes, the browse button and the test button are disabled, and
    ''' ticking Active enables them again.
    ''' </summary>
    Private Sub SetControls()

        If CmType.Value = C_ID_MEDTYPETESTDATA Then
            ChIs004010.Enabled = True
        Else
            ChIs004010.Enabled = False
        End If

        If ChIsWebUrl.Checked = True Then
            TxWebUrl.Enabled = True
        Else
            TxWebUrl.Enabled = False
        End If

        If ChIsQualCode.Checked = True Then
            TxQualCode.Enabled = True
        Else
            TxQualCode.Enabled = False
        End If

        If ChIsSendCode.Checked = True Then
            TxSendCode.Enabled = True
        Else
            TxSendCode.Enabled = False
        End If

        If ChIsVendCode.Checked = True Then
            TxVendCode.Enabled = True
        Else
            TxVendCode.Enabled = False
        End If

        TxGS03.Enabled = ChIsGS03.Checked

        If ChIsLoop1000.Checked = True Then
            TxLoop1000.Enabled = True
        Else
            TxLoop1000.Enabled = False
        End If

        If ChIsLoop1000A.Checked = True Then
            TxLoop1000A.Enabled = True
        Else
            TxLoop1000A.Enabled = False
        End If

        ChIsWebUrl.Enabled = True

        BtFTP_Browse.Enabled = ChFTPActive.Checked
        TxFTP_Host.Enabled = ChFTPActive.Checked
        TxFTP_Password.Enabled = ChFTPActive.Checked
        TxFTP_Port.Enabled = ChFTPActive.Checked
        TxFTP_RcvFileFolder.Enabled = ChFTPActive.Checked
        TxFTP_SendFromFolder.Enabled = ChFTPActive.Checked
        TxFTP_SendToFolder.Enabled = ChFTPActive.Checked
        TxFTP_Username.Enabled = ChFTPActive.Checked
        BtFTP_Browse.Enabled = ChFTPActive.Checked
        BtFTP_Test.Enabled = ChFTPActive.Checked

    End Sub

    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click

        ' A blank receiver name stops the save silently and returns focus to the field; nothing is
        ' written.
        If Trim(TxReceiver.Text) = "" Then
            TxReceiver.Focus()
            Exit Sub
        End If

        ' The code field is hidden in this layout, so a blank code is derived from the receiver
        ' name.
        If Trim(TxCode.Text) = "" Then
            TxCode.Text = BuildClearinghouseCode()
        End If

        ' Writes every column from the controls, including hidden ones, so fields the layout hides
        ' keep the values loaded in FormNew.
        rwMedicare("ID") = CurID
        rwMedicare("CODE") = TxCode.Text
        rwMedicare("RECEIVER") = TxReceiver.Text
        rwMedicare("RECEIVERID") = TxReceiverId.Text
        rwMedicare("SUBMITTER") = TxSubmitter.Text
        rwMedicare("TYPE") = CmType.Value
        ' Mirrors the load rule: the flag is stored only for the test-data type and forced to
        ' False otherwise.
        If CmType.Value = C_ID_MEDTYPETESTDATA Then
            rwMedicare("IS004010") = ChIs004010.Checked
        Else
            rwMedicare("IS004010") = False
        End If

        rwMedicare("ISGS03") = ChIsGS03.Checked
        rwMedicare("GS03") = TxGS03.Text

        rwMedicare("ISWEBURL") = ChIsWebUrl.Checked
        rwMedicare("WEBURL") = TxWebUrl.Text

        rwMedicare("ISQUALCODE") = ChIsQualCode.Checked
        rwMedicare("QUALCODE") = TxQualCode.Text

        rwMedicare("ISSENDCODE") = ChIsSendCode.Checked
        rwMedicare("SENDCODE") = TxSendCode.Text

        rwMedicare("ISVENDCODE") = ChIsVendCode.Checked
        rwMedicare("VENDCODE") = TxVendCode.Text

        rwMedicare("ISGS03") = ChIsGS03.Checked
        rwMedicare("GS03") = TxGS03.Text

        rwMedicare("ISLOOP1000") = ChIsLoop1000.Checked
        rwMedicare("LOOP1000") = TxLoop1000.Text

        rwMedicare("ISLP1000A") = ChIsLoop1000A.Checked
        rwMedicare("LOOP1000A") = TxLoop1000A.Text

        rwMedicare("ISA07VALUE") = CmISA07Value.Text

        rwMedicare("ISZEROCLM") = ChIsShowZeroOnClaimLevel.Checked
        rwMedicare("ISZEROSVC") = ChIsShowZeroOnServiceLineLevel.Checked

        rwMedicare("ISFTPACTIVE") = ChFTPActive.Checked
        rwMedicare("FTPHOST") = TxFTP_Host.Text
        rwMedicare("FTPPASSWORD") = TxFTP_Password.Text
        rwMedicare("FTPPORT") = TxFTP_Port.Text
        rwMedicare("FTPUSERNAME") = TxFTP_Username.Text
        rwMedicare("FTPSENDFROMFOLDER") = TxFTP_SendFromFolder.Text
        rwMedicare("FTPSENDTOFOLDER") = TxFTP_SendToFolder.Text
        rwMedicare("FTPRCVFILEFOLDER") = TxFTP_RcvFileFolder.Text

        ' Replaces CurID with the returned ID, so later code sees the saved record's ID.
        CurID = DM.Medicare.SaveRowById(rwMedicare, CurID)

        ' Only for a row with the DEFMED flag are the trimmed receiver, receiver ID, submitter and
        ' type copied into SI, between its LoadData and SaveData calls. The row itself stores
        ' these values untrimmed.
        If CBool(rwMedicare("DEFMED")) = True Then

            SI.LoadData()
            SI.Receiver = TxReceiver.Text.Trim
            SI.ReceiverId = TxReceiverId.Text.Trim
            SI.Submitter = TxSubmitter.Text.Trim
            SI.MedicareType = CmType.Value
            SI.SaveData()
        End If

        RF.RefreshData(RF.C_Medicare, 1)

        ' OK is set only on this path; Cancel closes without setting a result, so a caller can
        ' tell whether data was saved.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

    ''' <summary>
    ''' Uppercases the trimmed receiver name and cuts it to 30 characters. For example, "  North Hub
    ''' " becomes "NORTH HUB", and a 45-character name keeps its first 30.
    ''' </summary>
    Private Function BuildClearinghouseCode() As String
        Dim lcCode As String = TxReceiver.Text.Trim.ToUpper
        If lcCode.Length > 30 Then
            lcCode = lcCode.Substring(0, 30)
        End If
        Return lcCode
    End Function

    ''' <summary>
    ''' Closes without touching the row, so edits made on the form are not stored.
    ''' </summary>
    Private Sub BtCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' This handler and the checkbox handlers below check IsLoaded, so setting each control in
    ''' FormNew does not run SetControls repeatedly before loading ends.
    ''' </summary>
    Private Sub CmType_ValueChanged() Handles CmType.ValueChanged
        If IsLoaded = True Then
            SetControls()
        End If
    End Sub

    Private Sub ChIsWebUrl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChIsWebUrl.CheckedChanged
        If IsLoaded = True Then
            SetControls()
        End If
    End Sub


    Private Sub ChIsQualCode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChIsQualCode.CheckedChanged
        If IsLoaded = True Then
            SetControls()
        End If
    End Sub

    Private Sub ChIsSendCode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChIsSendCode.CheckedChanged
        If IsLoaded = True Then
            SetControls()
        End If
    End Sub

    Private Sub ChIsVendCode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChIsVendCode.CheckedChanged
        If IsLoaded = True Then
            SetControls()
        End If
    End Sub

    Private Sub ChIsLoop1000_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChIsLoop1000.CheckedChanged
        If IsLoaded = True Then
            SetControls()
        End If
    End Sub

    Private Sub ChIsLoop1000A_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChIsLoop1000A.CheckedChanged
        If IsLoaded = True Then
            SetControls()
        End If
    End Sub

    Private Sub ChZENTEVELClearinghouse_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsLoaded = True Then
            SetControls()
        End If
    End Sub

    Private Sub ChIsGS03_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChIsGS03.CheckedChanged
        If IsLoaded = True Then
            SetControls()
        End If
    End Sub

    ''' <summary>
    ''' This handler does not check IsLoaded, so it also runs when FormNew sets ChFTPActive.Checked.
    ''' </summary>
    Private Sub ChFTPActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChFTPActive.CheckedChanged
        SetControls()
    End Sub

    ''' <summary>
    ''' Fills only the send-from folder, with a path picked on the local machine; cancelling the
    ''' dialog leaves the text unchanged.
    ''' </summary>
    Private Sub BtFTP_Browse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtFTP_Browse.Click
        Dim bsFolderBrowserDialog As New FolderBrowserDialog
        If bsFolderBrowserDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            TxFTP_SendFromFolder.Text = bsFolderBrowserDialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Disables the button while the test runs and restores its earlier state in Finally. An
    ''' exception becomes the message plus a "connect"/"fail" log entry, and the result is shown as
    ''' an information box whether the test passed or failed.
    ''' </summary>
    Private Sub BtFTP_Test_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFTP_Test.Click
        Dim lcOldEnabled As Boolean = BtFTP_Test.Enabled
        Dim log As New List(Of String)
        Dim lcError As String = ""
        Try
            BtFTP_Test.Enabled = False
            ' TestConnection receives lcError and the log list, and whatever they hold afterwards
            ' is what ShowSftpLog displays.
            CreateSftpClientFromFields().TestConnection(lcError, log)
        Catch ex As Exception
            lcError = ex.Message
            ClearinghouseSftpClient.AddLog(log, "connect", "fail", "", lcError)
        Finally
            BtFTP_Test.Enabled = lcOldEnabled
        End Try

        ShowSftpLog("SFTP Connection Test", lcError, log)
    End Sub

    ''' <summary>
    ''' Uses the text currently in the boxes rather than the stored row, so unsaved settings can be
    ''' tested.
    ''' </summary>
    Private Function CreateSftpClientFromFields() As ClearinghouseSftpClient
        Return New ClearinghouseSftpClient(TxFTP_Host.Text, GetSftpPort(TxFTP_Port.Text), TxFTP_Username.Text, TxFTP_Password.Text)
    End Function

    ''' <summary>
    ''' Trimmed text that parses to a positive integer is used as is. For example, " 2222 " gives
    ''' 2222, while an empty value, "abc", "0" or "-5" gives 22.
    ''' </summary>
    Private Function GetSftpPort(ByVal portText As String) As Integer
        Dim port As Integer
        If Integer.TryParse(portText.Trim, port) AndAlso port > 0 Then
            Return port
        End If
        Return 22
    End Function

    ''' <summary>
    ''' Shows the message, a blank line, then one log entry per line. With an empty or Nothing log,
    ''' the message is shown alone.
    ''' </summary>
    Private Sub ShowSftpLog(ByVal title As String, ByVal message As String, ByVal logLines As List(Of String))
        Dim lcMessage As String = message
        If Not logLines Is Nothing AndAlso logLines.Count > 0 Then
            lcMessage &= Environment.NewLine & Environment.NewLine & String.Join(Environment.NewLine, logLines.ToArray)
        End If
        MsgBox(lcMessage, MsgBoxStyle.Information, title)
    End Sub

End Class
