Partial Class FrPaynAdjLookUp
    Inherits RalmeVio.bsFormOkCancel

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmInsPrimary As RalmeVio.spCmbInsurance
    Friend WithEvents CmProvider As RalmeVio.spCmbProvider
    Friend WithEvents TxFirstName As System.Windows.Forms.TextBox
    Friend WithEvents TxLastName As System.Windows.Forms.TextBox
    Friend WithEvents CmInsDependent As RalmeVio.spCmbInsurance
    Friend WithEvents CmInsTertiary As RalmeVio.spCmbInsurance
    Friend WithEvents CmInsSecondary As RalmeVio.spCmbInsurance
    Friend WithEvents TxSSN As RalmeVio.bsMask.bsSSNTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxPAN As Windows.Forms.TextBox
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents BtEPayment As bsBtEdit

    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TxPAN = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxSSN = New RalmeVio.bsMask.bsSSNTextBox()
        Me.CmInsDependent = New RalmeVio.spCmbInsurance()
        Me.CmInsTertiary = New RalmeVio.spCmbInsurance()
        Me.CmInsSecondary = New RalmeVio.spCmbInsurance()
        Me.CmInsPrimary = New RalmeVio.spCmbInsurance()
        Me.CmProvider = New RalmeVio.spCmbProvider()
        Me.TxFirstName = New System.Windows.Forms.TextBox()
        Me.TxLastName = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtEPayment = New RalmeVio.bsBtEdit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(243, 264)
        Me.BtCancel.TabIndex = 2
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(148, 264)
        Me.BtOK.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TxPAN)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TxSSN)
        Me.GroupBox1.Controls.Add(Me.CmInsDependent)
        Me.GroupBox1.Controls.Add(Me.CmInsTertiary)
        Me.GroupBox1.Controls.Add(Me.CmInsSecondary)
        Me.GroupBox1.Controls.Add(Me.CmInsPrimary)
        Me.GroupBox1.Controls.Add(Me.CmProvider)
        Me.GroupBox1.Controls.Add(Me.TxFirstName)
        Me.GroupBox1.Controls.Add(Me.TxLastName)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(321, 246)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Enter search criteria"
        '
        'TxPAN
        '
        Me.TxPAN.Location = New System.Drawing.Point(121, 76)
        Me.TxPAN.Name = "TxPAN"
        Me.TxPAN.Size = New System.Drawing.Size(151, 20)
        Me.TxPAN.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(15, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 23)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "PAN:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxSSN
        '
        Me.TxSSN.ExcludeMaskFromValue = True
        Me.TxSSN.Location = New System.Drawing.Point(121, 214)
        Me.TxSSN.Name = "TxSSN"
        Me.TxSSN.Size = New System.Drawing.Size(100, 20)
        Me.TxSSN.TabIndex = 8
        Me.TxSSN.Text = "000-00-0000"
        Me.TxSSN.Value = ""
        '
        'CmInsDependent
        '
        Me.CmInsDependent.AllowAddItem = False
        Me.CmInsDependent.AllowAllProviders = False
        Me.CmInsDependent.AllowDrop = True
        Me.CmInsDependent.AllowEditItem = False
        Me.CmInsDependent.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsDependent.FormattingEnabled = True
        Me.CmInsDependent.IntegralHeight = False
        Me.CmInsDependent.IsGreenEmptyAlways = False
        Me.CmInsDependent.IsMandatory = False
        Me.CmInsDependent.Location = New System.Drawing.Point(121, 191)
        Me.CmInsDependent.Name = "CmInsDependent"
        Me.CmInsDependent.Size = New System.Drawing.Size(151, 21)
        Me.CmInsDependent.TabIndex = 7
        '
        'CmInsTertiary
        '
        Me.CmInsTertiary.AllowAddItem = False
        Me.CmInsTertiary.AllowAllProviders = False
        Me.CmInsTertiary.AllowDrop = True
        Me.CmInsTertiary.AllowEditItem = False
        Me.CmInsTertiary.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsTertiary.FormattingEnabled = True
        Me.CmInsTertiary.IntegralHeight = False
        Me.CmInsTertiary.IsGreenEmptyAlways = False
        Me.CmInsTertiary.IsMandatory = False
        Me.CmInsTertiary.Location = New System.Drawing.Point(121, 168)
        Me.CmInsTertiary.Name = "CmInsTertiary"
        Me.CmInsTertiary.Size = New System.Drawing.Size(151, 21)
        Me.CmInsTertiary.TabIndex = 6
        '
        'CmInsSecondary
        '
        Me.CmInsSecondary.AllowAddItem = False
        Me.CmInsSecondary.AllowAllProviders = False
        Me.CmInsSecondary.AllowDrop = True
        Me.CmInsSecondary.AllowEditItem = False
        Me.CmInsSecondary.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsSecondary.FormattingEnabled = True
        Me.CmInsSecondary.IntegralHeight = False
        Me.CmInsSecondary.IsGreenEmptyAlways = False
        Me.CmInsSecondary.IsMandatory = False
        Me.CmInsSecondary.Location = New System.Drawing.Point(121, 145)
        Me.CmInsSecondary.Name = "CmInsSecondary"
        Me.CmInsSecondary.Size = New System.Drawing.Size(151, 21)
        Me.CmInsSecondary.TabIndex = 5
        '
        'CmInsPrimary
        '
        Me.CmInsPrimary.AllowAddItem = False
        Me.CmInsPrimary.AllowAllProviders = False
        Me.CmInsPrimary.AllowDrop = True
        Me.CmInsPrimary.AllowEditItem = False
        Me.CmInsPrimary.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsPrimary.FormattingEnabled = True
        Me.CmInsPrimary.IntegralHeight = False
        Me.CmInsPrimary.IsGreenEmptyAlways = False
        Me.CmInsPrimary.IsMandatory = False
        Me.CmInsPrimary.Location = New System.Drawing.Point(121, 122)
        Me.CmInsPrimary.Name = "CmInsPrimary"
        Me.CmInsPrimary.Size = New System.Drawing.Size(151, 21)
        Me.CmInsPrimary.TabIndex = 4
        '
        'CmProvider
        '
        Me.CmProvider.AllowAddItem = False
        Me.CmProvider.AllowAllProviders = True
        Me.CmProvider.AllowDrop = True
        Me.CmProvider.AllowEditItem = False
        Me.CmProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProvider.FormattingEnabled = True
        Me.CmProvider.IntegralHeight = False
        Me.CmProvider.IsGreenEmptyAlways = False
        Me.CmProvider.IsMandatory = False
        Me.CmProvider.Location = New System.Drawing.Point(121, 99)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(151, 21)
        Me.CmProvider.TabIndex = 3
        '
        'TxFirstName
        '
        Me.TxFirstName.Location = New System.Drawing.Point(121, 53)
        Me.TxFirstName.Name = "TxFirstName"
        Me.TxFirstName.Size = New System.Drawing.Size(151, 20)
        Me.TxFirstName.TabIndex = 1
        '
        'TxLastName
        '
        Me.TxLastName.Location = New System.Drawing.Point(121, 28)
        Me.TxLastName.Name = "TxLastName"
        Me.TxLastName.Size = New System.Drawing.Size(151, 20)
        Me.TxLastName.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(15, 212)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 23)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "SSN:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(15, 189)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 23)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Independent:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(15, 166)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 23)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Tertiary:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(15, 143)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 23)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Secondary:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(15, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 23)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Primary:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Provider:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "First Name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Last Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtEPayment
        '
        Me.BtEPayment.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEPayment.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEPayment.Hint = ""
        Me.BtEPayment.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEPayment.Location = New System.Drawing.Point(12, 264)
        Me.BtEPayment.Name = "BtEPayment"
        Me.BtEPayment.Size = New System.Drawing.Size(130, 25)
        Me.BtEPayment.TabIndex = 102
        Me.BtEPayment.Text = "&Electronic Payment"
        Me.BtEPayment.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrPaynAdjLookUp
        '
        Me.AcceptButton = Me.BtOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(338, 292)
        Me.Controls.Add(Me.BtEPayment)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.Name = "FrPaynAdjLookUp"
        Me.Text = "Payments & Adjustments"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.BtEPayment, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
