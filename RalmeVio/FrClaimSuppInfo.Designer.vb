Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrClaimSuppInfo
    Inherits bsFormOkCancel

    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents TxControlNumber As bsTextbox
    Friend WithEvents CmPWKTransmissionType As spCmbPWKTransmissionType
    Friend WithEvents CmPWKAttachmentReportType As spCmbPWKAttachmentReportType
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrClaimSuppInfo))
        Me.CmPWKAttachmentReportType = New RalmeVio.spCmbPWKAttachmentReportType()
        Me.CmPWKTransmissionType = New RalmeVio.spCmbPWKTransmissionType()
        Me.TxControlNumber = New RalmeVio.bsTextbox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(240, 104)
        Me.BtCancel.TabIndex = 4
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(145, 104)
        Me.BtOK.TabIndex = 3
        '
        'CmPWKAttachmentReportType
        '
        Me.CmPWKAttachmentReportType.AllowAddItem = False
        Me.CmPWKAttachmentReportType.AllowAllProviders = False
        Me.CmPWKAttachmentReportType.AllowDrop = True
        Me.CmPWKAttachmentReportType.AllowEditItem = False
        Me.CmPWKAttachmentReportType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPWKAttachmentReportType.FormattingEnabled = True
        Me.CmPWKAttachmentReportType.IntegralHeight = False
        Me.CmPWKAttachmentReportType.IsGreenEmptyAlways = False
        Me.CmPWKAttachmentReportType.IsMandatory = False
        Me.CmPWKAttachmentReportType.Location = New System.Drawing.Point(145, 12)
        Me.CmPWKAttachmentReportType.Name = "CmPWKAttachmentReportType"
        Me.CmPWKAttachmentReportType.Size = New System.Drawing.Size(157, 21)
        Me.CmPWKAttachmentReportType.TabIndex = 0
        '
        'CmPWKTransmissionType
        '
        Me.CmPWKTransmissionType.AllowAddItem = False
        Me.CmPWKTransmissionType.AllowAllProviders = False
        Me.CmPWKTransmissionType.AllowDrop = True
        Me.CmPWKTransmissionType.AllowEditItem = False
        Me.CmPWKTransmissionType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPWKTransmissionType.FormattingEnabled = True
        Me.CmPWKTransmissionType.IntegralHeight = False
        Me.CmPWKTransmissionType.IsGreenEmptyAlways = False
        Me.CmPWKTransmissionType.IsMandatory = False
        Me.CmPWKTransmissionType.Location = New System.Drawing.Point(145, 40)
        Me.CmPWKTransmissionType.Name = "CmPWKTransmissionType"
        Me.CmPWKTransmissionType.Size = New System.Drawing.Size(157, 21)
        Me.CmPWKTransmissionType.TabIndex = 1
        '
        'TxControlNumber
        '
        Me.TxControlNumber.IsGreenEmptyAlways = False
        Me.TxControlNumber.IsMandatory = False
        Me.TxControlNumber.Location = New System.Drawing.Point(145, 67)
        Me.TxControlNumber.Name = "BsTextbox1"
        Me.TxControlNumber.Size = New System.Drawing.Size(157, 20)
        Me.TxControlNumber.TabIndex = 2
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(16, 15)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(123, 13)
        Me.BsLabel1.TabIndex = 12
        Me.BsLabel1.Text = "Attachment Report Type"
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(44, 43)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(95, 13)
        Me.BsLabel2.TabIndex = 13
        Me.BsLabel2.Text = "Transmission Type"
        '
        'BsLabel3
        '
        Me.BsLabel3.AutoSize = True
        Me.BsLabel3.Location = New System.Drawing.Point(59, 70)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(80, 13)
        Me.BsLabel3.TabIndex = 14
        Me.BsLabel3.Text = "Control Number"
        '
        'FrClaimSuppInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(335, 132)
        Me.Controls.Add(Me.BsLabel3)
        Me.Controls.Add(Me.BsLabel2)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.TxControlNumber)
        Me.Controls.Add(Me.CmPWKTransmissionType)
        Me.Controls.Add(Me.CmPWKAttachmentReportType)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrClaimSuppInfo"
        Me.Text = "Claim Supplemental Information"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.CmPWKAttachmentReportType, 0)
        Me.Controls.SetChildIndex(Me.CmPWKTransmissionType, 0)
        Me.Controls.SetChildIndex(Me.TxControlNumber, 0)
        Me.Controls.SetChildIndex(Me.BsLabel1, 0)
        Me.Controls.SetChildIndex(Me.BsLabel2, 0)
        Me.Controls.SetChildIndex(Me.BsLabel3, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
