<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrMedicareEdit
    Inherits bsFormEdit

    'Пересоздание формы переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrMedicareEdit))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxReceiver = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxCode = New System.Windows.Forms.TextBox()
        Me.TxReceiverId = New System.Windows.Forms.TextBox()
        Me.TxSubmitter = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmType = New spCmbInfoType()
        Me.LbDefMedicare = New System.Windows.Forms.Label()
        Me.ChIs004010 = New BsCheckBox()
        Me.ChIsSendCode = New BsCheckBox()
        Me.TxSendCode = New System.Windows.Forms.TextBox()
        Me.LbSenderCode = New System.Windows.Forms.Label()
        Me.LbVendCode = New System.Windows.Forms.Label()
        Me.TxVendCode = New System.Windows.Forms.TextBox()
        Me.ChIsVendCode = New BsCheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxLoop1000 = New System.Windows.Forms.TextBox()
        Me.ChIsLoop1000 = New BsCheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxQualCode = New System.Windows.Forms.TextBox()
        Me.ChIsQualCode = New BsCheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxWebUrl = New System.Windows.Forms.TextBox()
        Me.ChIsWebUrl = New BsCheckBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxLoop1000A = New System.Windows.Forms.TextBox()
        Me.ChIsLoop1000A = New BsCheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmISA07Value = New bsComboBox()
        Me.ChIsShowZeroOnClaimLevel = New BsCheckBox()
        Me.ChIsShowZeroOnServiceLineLevel = New BsCheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.BsGroupBox1 = New BsGroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxGS03 = New System.Windows.Forms.TextBox()
        Me.ChIsGS03 = New BsCheckBox()
        Me.BsGroupBox2 = New BsGroupBox()
        Me.BtFTP_Browse = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxFTP_RcvFileFolder = New System.Windows.Forms.TextBox()
        Me.TxFTP_SendToFolder = New System.Windows.Forms.TextBox()
        Me.TxFTP_SendFromFolder = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TxFTP_Port = New System.Windows.Forms.TextBox()
        Me.TxFTP_Password = New System.Windows.Forms.TextBox()
        Me.TxFTP_Username = New System.Windows.Forms.TextBox()
        Me.TxFTP_Host = New System.Windows.Forms.TextBox()
        Me.BtFTP_Test = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ChFTPActive = New BsCheckBox()
        Me.BsGroupBox1.SuspendLayout()
        Me.BsGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(438, 536)
        Me.BtCancel.TabIndex = 3
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(343, 536)
        Me.BtSave.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Name of Receiver:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxReceiver
        '
        Me.TxReceiver.Location = New System.Drawing.Point(126, 67)
        Me.TxReceiver.MaxLength = 30
        Me.TxReceiver.Name = "TxReceiver"
        Me.TxReceiver.Size = New System.Drawing.Size(260, 20)
        Me.TxReceiver.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Code:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCode
        '
        Me.TxCode.Location = New System.Drawing.Point(126, 16)
        Me.TxCode.MaxLength = 30
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(90, 20)
        Me.TxCode.TabIndex = 0
        '
        'TxReceiverId
        '
        Me.TxReceiverId.Location = New System.Drawing.Point(126, 97)
        Me.TxReceiverId.MaxLength = 30
        Me.TxReceiverId.Name = "TxReceiverId"
        Me.TxReceiverId.Size = New System.Drawing.Size(190, 20)
        Me.TxReceiverId.TabIndex = 4
        '
        'TxSubmitter
        '
        Me.TxSubmitter.Location = New System.Drawing.Point(126, 127)
        Me.TxSubmitter.MaxLength = 30
        Me.TxSubmitter.Name = "TxSubmitter"
        Me.TxSubmitter.Size = New System.Drawing.Size(190, 20)
        Me.TxSubmitter.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Receiver ID:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Submitter ID:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 250)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Type:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmType
        '
        Me.CmType.AllowAddItem = False
        Me.CmType.AllowAllProviders = False
        Me.CmType.AllowDrop = True
        Me.CmType.AllowEditItem = False
        Me.CmType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmType.IntegralHeight = False
        Me.CmType.IsGreenEmptyAlways = False
        Me.CmType.IsMandatory = False
        Me.CmType.Location = New System.Drawing.Point(126, 250)
        Me.CmType.Name = "CmType"
        Me.CmType.Size = New System.Drawing.Size(115, 21)
        Me.CmType.TabIndex = 12
        '
        'LbDefMedicare
        '
        Me.LbDefMedicare.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LbDefMedicare.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbDefMedicare.Location = New System.Drawing.Point(423, 16)
        Me.LbDefMedicare.Name = "LbDefMedicare"
        Me.LbDefMedicare.Size = New System.Drawing.Size(70, 20)
        Me.LbDefMedicare.TabIndex = 0
        Me.LbDefMedicare.Text = "Default"
        Me.LbDefMedicare.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LbDefMedicare.Visible = False
        '
        'ChIs004010
        '
        Me.ChIs004010.AutoSize = True
        Me.ChIs004010.Location = New System.Drawing.Point(126, 277)
        Me.ChIs004010.Name = "ChIs004010"
        Me.ChIs004010.Size = New System.Drawing.Size(122, 17)
        Me.ChIs004010.TabIndex = 13
        Me.ChIs004010.Text = "&Use 004010X098A1"
        Me.ChIs004010.UseVisualStyleBackColor = True
        '
        'ChIsSendCode
        '
        Me.ChIsSendCode.AutoSize = True
        Me.ChIsSendCode.Location = New System.Drawing.Point(359, 199)
        Me.ChIsSendCode.Name = "ChIsSendCode"
        Me.ChIsSendCode.Size = New System.Drawing.Size(15, 14)
        Me.ChIsSendCode.TabIndex = 17
        Me.ChIsSendCode.UseVisualStyleBackColor = True
        '
        'TxSendCode
        '
        Me.TxSendCode.Location = New System.Drawing.Point(380, 194)
        Me.TxSendCode.MaxLength = 30
        Me.TxSendCode.Name = "TxSendCode"
        Me.TxSendCode.Size = New System.Drawing.Size(103, 20)
        Me.TxSendCode.TabIndex = 18
        '
        'LbSenderCode
        '
        Me.LbSenderCode.Location = New System.Drawing.Point(255, 195)
        Me.LbSenderCode.Name = "LbSenderCode"
        Me.LbSenderCode.Size = New System.Drawing.Size(85, 20)
        Me.LbSenderCode.TabIndex = 0
        Me.LbSenderCode.Text = "Sender Code:"
        Me.LbSenderCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbVendCode
        '
        Me.LbVendCode.Location = New System.Drawing.Point(255, 225)
        Me.LbVendCode.Name = "LbVendCode"
        Me.LbVendCode.Size = New System.Drawing.Size(98, 20)
        Me.LbVendCode.TabIndex = 0
        Me.LbVendCode.Text = "Vendor ID Code:"
        Me.LbVendCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxVendCode
        '
        Me.TxVendCode.Location = New System.Drawing.Point(380, 224)
        Me.TxVendCode.MaxLength = 30
        Me.TxVendCode.Name = "TxVendCode"
        Me.TxVendCode.Size = New System.Drawing.Size(103, 20)
        Me.TxVendCode.TabIndex = 20
        '
        'ChIsVendCode
        '
        Me.ChIsVendCode.AutoSize = True
        Me.ChIsVendCode.Location = New System.Drawing.Point(359, 229)
        Me.ChIsVendCode.Name = "ChIsVendCode"
        Me.ChIsVendCode.Size = New System.Drawing.Size(15, 14)
        Me.ChIsVendCode.TabIndex = 19
        Me.ChIsVendCode.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 224)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Loop 1000B NM109:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxLoop1000
        '
        Me.TxLoop1000.Location = New System.Drawing.Point(146, 224)
        Me.TxLoop1000.MaxLength = 30
        Me.TxLoop1000.Name = "TxLoop1000"
        Me.TxLoop1000.Size = New System.Drawing.Size(103, 20)
        Me.TxLoop1000.TabIndex = 11
        '
        'ChIsLoop1000
        '
        Me.ChIsLoop1000.AutoSize = True
        Me.ChIsLoop1000.Location = New System.Drawing.Point(125, 229)
        Me.ChIsLoop1000.Name = "ChIsLoop1000"
        Me.ChIsLoop1000.Size = New System.Drawing.Size(15, 14)
        Me.ChIsLoop1000.TabIndex = 10
        Me.ChIsLoop1000.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(255, 165)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 20)
        Me.Label7.TabIndex = 94
        Me.Label7.Text = "1J Qualifier:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxQualCode
        '
        Me.TxQualCode.Location = New System.Drawing.Point(380, 164)
        Me.TxQualCode.MaxLength = 30
        Me.TxQualCode.Name = "TxQualCode"
        Me.TxQualCode.Size = New System.Drawing.Size(103, 20)
        Me.TxQualCode.TabIndex = 16
        '
        'ChIsQualCode
        '
        Me.ChIsQualCode.AutoSize = True
        Me.ChIsQualCode.Location = New System.Drawing.Point(359, 169)
        Me.ChIsQualCode.Name = "ChIsQualCode"
        Me.ChIsQualCode.Size = New System.Drawing.Size(15, 14)
        Me.ChIsQualCode.TabIndex = 15
        Me.ChIsQualCode.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 41)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 20)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Website:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxWebUrl
        '
        Me.TxWebUrl.Location = New System.Drawing.Point(146, 41)
        Me.TxWebUrl.MaxLength = 60
        Me.TxWebUrl.Name = "TxWebUrl"
        Me.TxWebUrl.Size = New System.Drawing.Size(240, 20)
        Me.TxWebUrl.TabIndex = 2
        '
        'ChIsWebUrl
        '
        Me.ChIsWebUrl.AutoSize = True
        Me.ChIsWebUrl.Location = New System.Drawing.Point(126, 46)
        Me.ChIsWebUrl.Name = "ChIsWebUrl"
        Me.ChIsWebUrl.Size = New System.Drawing.Size(15, 14)
        Me.ChIsWebUrl.TabIndex = 1
        Me.ChIsWebUrl.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 196)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(114, 20)
        Me.Label9.TabIndex = 97
        Me.Label9.Text = "Loop 1000A NM109:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxLoop1000A
        '
        Me.TxLoop1000A.Location = New System.Drawing.Point(146, 196)
        Me.TxLoop1000A.MaxLength = 30
        Me.TxLoop1000A.Name = "TxLoop1000A"
        Me.TxLoop1000A.Size = New System.Drawing.Size(103, 20)
        Me.TxLoop1000A.TabIndex = 9
        '
        'ChIsLoop1000A
        '
        Me.ChIsLoop1000A.AutoSize = True
        Me.ChIsLoop1000A.Location = New System.Drawing.Point(126, 201)
        Me.ChIsLoop1000A.Name = "ChIsLoop1000A"
        Me.ChIsLoop1000A.Size = New System.Drawing.Size(15, 14)
        Me.ChIsLoop1000A.TabIndex = 8
        Me.ChIsLoop1000A.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(9, 299)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(97, 20)
        Me.Label10.TabIndex = 100
        Me.Label10.Text = "ISA 07 Value:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmISA07Value
        '
        Me.CmISA07Value.FormattingEnabled = True
        Me.CmISA07Value.IsGreenEmptyAlways = False
        Me.CmISA07Value.IsMandatory = False
        Me.CmISA07Value.Items.AddRange(New Object() {"01", "14", "20", "27", "28", "29", "30", "33", "ZZ"})
        Me.CmISA07Value.Location = New System.Drawing.Point(125, 300)
        Me.CmISA07Value.Name = "CmISA07Value"
        Me.CmISA07Value.Size = New System.Drawing.Size(60, 21)
        Me.CmISA07Value.TabIndex = 14
        '
        'ChIsShowZeroOnClaimLevel
        '
        Me.ChIsShowZeroOnClaimLevel.AutoSize = True
        Me.ChIsShowZeroOnClaimLevel.Location = New System.Drawing.Point(326, 294)
        Me.ChIsShowZeroOnClaimLevel.Name = "ChIsShowZeroOnClaimLevel"
        Me.ChIsShowZeroOnClaimLevel.Size = New System.Drawing.Size(80, 17)
        Me.ChIsShowZeroOnClaimLevel.TabIndex = 22
        Me.ChIsShowZeroOnClaimLevel.Text = "Claim Level"
        Me.ChIsShowZeroOnClaimLevel.UseVisualStyleBackColor = True
        '
        'ChIsShowZeroOnServiceLineLevel
        '
        Me.ChIsShowZeroOnServiceLineLevel.AutoSize = True
        Me.ChIsShowZeroOnServiceLineLevel.Location = New System.Drawing.Point(326, 317)
        Me.ChIsShowZeroOnServiceLineLevel.Name = "ChIsShowZeroOnServiceLineLevel"
        Me.ChIsShowZeroOnServiceLineLevel.Size = New System.Drawing.Size(114, 17)
        Me.ChIsShowZeroOnServiceLineLevel.TabIndex = 23
        Me.ChIsShowZeroOnServiceLineLevel.Text = "Service Line Level"
        Me.ChIsShowZeroOnServiceLineLevel.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(293, 277)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(190, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Show Zero Payments as 0.00 in:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.Label12)
        Me.BsGroupBox1.Controls.Add(Me.Label11)
        Me.BsGroupBox1.Controls.Add(Me.ChIsShowZeroOnServiceLineLevel)
        Me.BsGroupBox1.Controls.Add(Me.LbDefMedicare)
        Me.BsGroupBox1.Controls.Add(Me.TxGS03)
        Me.BsGroupBox1.Controls.Add(Me.ChIsShowZeroOnClaimLevel)
        Me.BsGroupBox1.Controls.Add(Me.ChIsGS03)
        Me.BsGroupBox1.Controls.Add(Me.CmISA07Value)
        Me.BsGroupBox1.Controls.Add(Me.TxReceiver)
        Me.BsGroupBox1.Controls.Add(Me.Label10)
        Me.BsGroupBox1.Controls.Add(Me.Label1)
        Me.BsGroupBox1.Controls.Add(Me.Label9)
        Me.BsGroupBox1.Controls.Add(Me.Label2)
        Me.BsGroupBox1.Controls.Add(Me.TxLoop1000A)
        Me.BsGroupBox1.Controls.Add(Me.TxCode)
        Me.BsGroupBox1.Controls.Add(Me.ChIsLoop1000A)
        Me.BsGroupBox1.Controls.Add(Me.TxReceiverId)
        Me.BsGroupBox1.Controls.Add(Me.TxSubmitter)
        Me.BsGroupBox1.Controls.Add(Me.Label7)
        Me.BsGroupBox1.Controls.Add(Me.Label3)
        Me.BsGroupBox1.Controls.Add(Me.TxQualCode)
        Me.BsGroupBox1.Controls.Add(Me.Label4)
        Me.BsGroupBox1.Controls.Add(Me.ChIsQualCode)
        Me.BsGroupBox1.Controls.Add(Me.ChIsWebUrl)
        Me.BsGroupBox1.Controls.Add(Me.Label5)
        Me.BsGroupBox1.Controls.Add(Me.TxWebUrl)
        Me.BsGroupBox1.Controls.Add(Me.TxLoop1000)
        Me.BsGroupBox1.Controls.Add(Me.Label8)
        Me.BsGroupBox1.Controls.Add(Me.ChIsLoop1000)
        Me.BsGroupBox1.Controls.Add(Me.Label6)
        Me.BsGroupBox1.Controls.Add(Me.LbVendCode)
        Me.BsGroupBox1.Controls.Add(Me.CmType)
        Me.BsGroupBox1.Controls.Add(Me.TxVendCode)
        Me.BsGroupBox1.Controls.Add(Me.ChIs004010)
        Me.BsGroupBox1.Controls.Add(Me.ChIsVendCode)
        Me.BsGroupBox1.Controls.Add(Me.ChIsSendCode)
        Me.BsGroupBox1.Controls.Add(Me.LbSenderCode)
        Me.BsGroupBox1.Controls.Add(Me.TxSendCode)
        Me.BsGroupBox1.Location = New System.Drawing.Point(15, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(499, 347)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 166)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(85, 20)
        Me.Label12.TabIndex = 101
        Me.Label12.Text = "GS03:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxGS03
        '
        Me.TxGS03.Location = New System.Drawing.Point(146, 166)
        Me.TxGS03.MaxLength = 30
        Me.TxGS03.Name = "TxGS03"
        Me.TxGS03.Size = New System.Drawing.Size(103, 20)
        Me.TxGS03.TabIndex = 7
        '
        'ChIsGS03
        '
        Me.ChIsGS03.AutoSize = True
        Me.ChIsGS03.Location = New System.Drawing.Point(126, 171)
        Me.ChIsGS03.Name = "ChIsGS03"
        Me.ChIsGS03.Size = New System.Drawing.Size(15, 14)
        Me.ChIsGS03.TabIndex = 6
        Me.ChIsGS03.UseVisualStyleBackColor = True
        '
        'BsGroupBox2
        '
        Me.BsGroupBox2.Controls.Add(Me.BtFTP_Browse)
        Me.BsGroupBox2.Controls.Add(Me.Label26)
        Me.BsGroupBox2.Controls.Add(Me.Label25)
        Me.BsGroupBox2.Controls.Add(Me.Label24)
        Me.BsGroupBox2.Controls.Add(Me.Label23)
        Me.BsGroupBox2.Controls.Add(Me.Label22)
        Me.BsGroupBox2.Controls.Add(Me.Label21)
        Me.BsGroupBox2.Controls.Add(Me.TxFTP_RcvFileFolder)
        Me.BsGroupBox2.Controls.Add(Me.TxFTP_SendToFolder)
        Me.BsGroupBox2.Controls.Add(Me.TxFTP_SendFromFolder)
        Me.BsGroupBox2.Controls.Add(Me.Label20)
        Me.BsGroupBox2.Controls.Add(Me.Label19)
        Me.BsGroupBox2.Controls.Add(Me.Label18)
        Me.BsGroupBox2.Controls.Add(Me.TxFTP_Port)
        Me.BsGroupBox2.Controls.Add(Me.TxFTP_Password)
        Me.BsGroupBox2.Controls.Add(Me.TxFTP_Username)
        Me.BsGroupBox2.Controls.Add(Me.TxFTP_Host)
        Me.BsGroupBox2.Controls.Add(Me.BtFTP_Test)
        Me.BsGroupBox2.Controls.Add(Me.Label17)
        Me.BsGroupBox2.Controls.Add(Me.Label16)
        Me.BsGroupBox2.Controls.Add(Me.Label15)
        Me.BsGroupBox2.Controls.Add(Me.Label14)
        Me.BsGroupBox2.Controls.Add(Me.Label13)
        Me.BsGroupBox2.Controls.Add(Me.ChFTPActive)
        Me.BsGroupBox2.Location = New System.Drawing.Point(15, 365)
        Me.BsGroupBox2.Name = "BsGroupBox2"
        Me.BsGroupBox2.Size = New System.Drawing.Size(499, 159)
        Me.BsGroupBox2.TabIndex = 1
        Me.BsGroupBox2.TabStop = False
        Me.BsGroupBox2.Text = "FTP Settings"
        '
        'BtFTP_Browse
        '
        Me.BtFTP_Browse.Location = New System.Drawing.Point(466, 36)
        Me.BtFTP_Browse.Name = "BtFTP_Browse"
        Me.BtFTP_Browse.Size = New System.Drawing.Size(24, 23)
        Me.BtFTP_Browse.TabIndex = 123
        Me.BtFTP_Browse.Text = "..."
        Me.BtFTP_Browse.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(469, 64)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(14, 17)
        Me.Label26.TabIndex = 122
        Me.Label26.Text = "*"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(146, 116)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(14, 17)
        Me.Label25.TabIndex = 121
        Me.Label25.Text = "*"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(191, 90)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(14, 17)
        Me.Label24.TabIndex = 120
        Me.Label24.Text = "*"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(191, 64)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(14, 17)
        Me.Label23.TabIndex = 119
        Me.Label23.Text = "*"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(222, 38)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(14, 17)
        Me.Label22.TabIndex = 118
        Me.Label22.Text = "*"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(194, 137)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(296, 18)
        Me.Label21.TabIndex = 117
        Me.Label21.Text = "* Obtain this information from the clearinghouse"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxFTP_RcvFileFolder
        '
        Me.TxFTP_RcvFileFolder.Location = New System.Drawing.Point(359, 89)
        Me.TxFTP_RcvFileFolder.MaxLength = 30
        Me.TxFTP_RcvFileFolder.Name = "TxFTP_RcvFileFolder"
        Me.TxFTP_RcvFileFolder.Size = New System.Drawing.Size(104, 20)
        Me.TxFTP_RcvFileFolder.TabIndex = 7
        '
        'TxFTP_SendToFolder
        '
        Me.TxFTP_SendToFolder.Location = New System.Drawing.Point(359, 63)
        Me.TxFTP_SendToFolder.MaxLength = 30
        Me.TxFTP_SendToFolder.Name = "TxFTP_SendToFolder"
        Me.TxFTP_SendToFolder.Size = New System.Drawing.Size(104, 20)
        Me.TxFTP_SendToFolder.TabIndex = 6
        '
        'TxFTP_SendFromFolder
        '
        Me.TxFTP_SendFromFolder.Location = New System.Drawing.Point(359, 38)
        Me.TxFTP_SendFromFolder.MaxLength = 30
        Me.TxFTP_SendFromFolder.Name = "TxFTP_SendFromFolder"
        Me.TxFTP_SendFromFolder.Size = New System.Drawing.Size(104, 20)
        Me.TxFTP_SendFromFolder.TabIndex = 5
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(225, 88)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(128, 20)
        Me.Label20.TabIndex = 113
        Me.Label20.Text = "Receive File Folder:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(249, 62)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(104, 20)
        Me.Label19.TabIndex = 112
        Me.Label19.Text = "Send To Folder:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(249, 37)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(104, 20)
        Me.Label18.TabIndex = 111
        Me.Label18.Text = "Send From Folder:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxFTP_Port
        '
        Me.TxFTP_Port.Location = New System.Drawing.Point(82, 115)
        Me.TxFTP_Port.MaxLength = 30
        Me.TxFTP_Port.Name = "TxFTP_Port"
        Me.TxFTP_Port.Size = New System.Drawing.Size(58, 20)
        Me.TxFTP_Port.TabIndex = 4
        '
        'TxFTP_Password
        '
        Me.TxFTP_Password.Location = New System.Drawing.Point(82, 89)
        Me.TxFTP_Password.MaxLength = 30
        Me.TxFTP_Password.Name = "TxFTP_Password"
        Me.TxFTP_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxFTP_Password.Size = New System.Drawing.Size(103, 20)
        Me.TxFTP_Password.TabIndex = 3
        '
        'TxFTP_Username
        '
        Me.TxFTP_Username.Location = New System.Drawing.Point(82, 63)
        Me.TxFTP_Username.MaxLength = 30
        Me.TxFTP_Username.Name = "TxFTP_Username"
        Me.TxFTP_Username.Size = New System.Drawing.Size(103, 20)
        Me.TxFTP_Username.TabIndex = 2
        '
        'TxFTP_Host
        '
        Me.TxFTP_Host.Location = New System.Drawing.Point(82, 37)
        Me.TxFTP_Host.MaxLength = 30
        Me.TxFTP_Host.Name = "TxFTP_Host"
        Me.TxFTP_Host.Size = New System.Drawing.Size(134, 20)
        Me.TxFTP_Host.TabIndex = 1
        '
        'BtFTP_Test
        '
        Me.BtFTP_Test.Location = New System.Drawing.Point(197, 114)
        Me.BtFTP_Test.Name = "BtFTP_Test"
        Me.BtFTP_Test.Size = New System.Drawing.Size(135, 23)
        Me.BtFTP_Test.TabIndex = 124
        Me.BtFTP_Test.Text = "Test SFTP Connection"
        Me.BtFTP_Test.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(9, 114)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(70, 20)
        Me.Label17.TabIndex = 106
        Me.Label17.Text = "Port:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(9, 88)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 20)
        Me.Label16.TabIndex = 105
        Me.Label16.Text = "Password:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(9, 62)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(70, 20)
        Me.Label15.TabIndex = 104
        Me.Label15.Text = "Username:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(9, 36)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 20)
        Me.Label14.TabIndex = 103
        Me.Label14.Text = "Host:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(6, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(70, 20)
        Me.Label13.TabIndex = 102
        Me.Label13.Text = "Active:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChFTPActive
        '
        Me.ChFTPActive.AutoSize = True
        Me.ChFTPActive.Location = New System.Drawing.Point(82, 20)
        Me.ChFTPActive.Name = "ChFTPActive"
        Me.ChFTPActive.Size = New System.Drawing.Size(15, 14)
        Me.ChFTPActive.TabIndex = 0
        Me.ChFTPActive.UseVisualStyleBackColor = True
        '
        'FrMedicareEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(533, 564)
        Me.Controls.Add(Me.BsGroupBox2)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrMedicareEdit"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox2, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.BsGroupBox2.ResumeLayout(False)
        Me.BsGroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxLoop1000A As System.Windows.Forms.TextBox
    Friend WithEvents ChIsLoop1000A As BsCheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CmISA07Value As bsComboBox
    Friend WithEvents ChIsShowZeroOnClaimLevel As BsCheckBox
    Friend WithEvents ChIsShowZeroOnServiceLineLevel As BsCheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxGS03 As System.Windows.Forms.TextBox
    Friend WithEvents ChIsGS03 As BsCheckBox
    Friend WithEvents BsGroupBox2 As BsGroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxFTP_RcvFileFolder As System.Windows.Forms.TextBox
    Friend WithEvents TxFTP_SendToFolder As System.Windows.Forms.TextBox
    Friend WithEvents TxFTP_SendFromFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TxFTP_Port As System.Windows.Forms.TextBox
    Friend WithEvents TxFTP_Password As System.Windows.Forms.TextBox
    Friend WithEvents TxFTP_Username As System.Windows.Forms.TextBox
    Friend WithEvents TxFTP_Host As System.Windows.Forms.TextBox
    Friend WithEvents BtFTP_Test As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ChFTPActive As BsCheckBox
    Friend WithEvents BtFTP_Browse As System.Windows.Forms.Button
    Friend WithEvents BsGroupBox3 As BsGroupBox
    Private PnModernHeader As System.Windows.Forms.Panel
    Private PnModernFooter As System.Windows.Forms.Panel
    Private LbHeaderTitle As System.Windows.Forms.Label
    Private LbHeaderSubtitle As System.Windows.Forms.Label
    Private LbHeaderIcon As System.Windows.Forms.Label
    Private LbClearinghouseSection As System.Windows.Forms.Label
    Private LbSftpSection As System.Windows.Forms.Label
    Private LbAdvancedSection As System.Windows.Forms.Label
    Private LbSftpHelp As System.Windows.Forms.Label
    Private LbSshDefault As System.Windows.Forms.Label
    Private LbUploadFolderHelp As System.Windows.Forms.Label
    Private LbDownloadFolderHelp As System.Windows.Forms.Label
    Private BtUploadFolderBrowse As System.Windows.Forms.Button
    Private BtDownloadFolderBrowse As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxWebUrl As System.Windows.Forms.TextBox
    Friend WithEvents ChIsWebUrl As BsCheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxQualCode As System.Windows.Forms.TextBox
    Friend WithEvents ChIsQualCode As BsCheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxLoop1000 As System.Windows.Forms.TextBox
    Friend WithEvents ChIsLoop1000 As BsCheckBox
    Friend WithEvents LbVendCode As System.Windows.Forms.Label
    Friend WithEvents TxVendCode As System.Windows.Forms.TextBox
    Friend WithEvents ChIsVendCode As BsCheckBox
    Friend WithEvents ChIsSendCode As BsCheckBox
    Friend WithEvents TxSendCode As System.Windows.Forms.TextBox
    Friend WithEvents LbSenderCode As System.Windows.Forms.Label
    Friend WithEvents ChIs004010 As BsCheckBox
    Friend WithEvents TxReceiverId As System.Windows.Forms.TextBox
    Friend WithEvents TxSubmitter As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmType As spCmbInfoType
    Friend WithEvents LbDefMedicare As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxCode As System.Windows.Forms.TextBox
    Friend WithEvents TxReceiver As System.Windows.Forms.TextBox
End Class
