Partial Class FrUB04ValueCodesEdit
    Inherits bsFormOkCancel

    Private Sub InitializeComponent()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.TxAmountCode41d = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxAmountCode41c = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxAmountCode41b = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxAmountCode41a = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxAmountCode40d = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxAmountCode40c = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxAmountCode40b = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxAmountCode40a = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxAmountCode39d = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxAmountCode39c = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxAmountCode39b = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxAmountCode39a = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.CmCode41d = New RalmeVio.spCmbUB04ValueCodes()
        Me.CmCode41c = New RalmeVio.spCmbUB04ValueCodes()
        Me.CmCode41b = New RalmeVio.spCmbUB04ValueCodes()
        Me.CmCode41a = New RalmeVio.spCmbUB04ValueCodes()
        Me.CmCode40d = New RalmeVio.spCmbUB04ValueCodes()
        Me.CmCode40c = New RalmeVio.spCmbUB04ValueCodes()
        Me.CmCode40b = New RalmeVio.spCmbUB04ValueCodes()
        Me.CmCode40a = New RalmeVio.spCmbUB04ValueCodes()
        Me.CmCode39d = New RalmeVio.spCmbUB04ValueCodes()
        Me.CmCode39c = New RalmeVio.spCmbUB04ValueCodes()
        Me.CmCode39b = New RalmeVio.spCmbUB04ValueCodes()
        Me.CmCode39a = New RalmeVio.spCmbUB04ValueCodes()
        Me.BsLabel10 = New RalmeVio.BsLabel()
        Me.BsLabel9 = New RalmeVio.BsLabel()
        Me.BsLabel8 = New RalmeVio.BsLabel()
        Me.BsLabel7 = New RalmeVio.BsLabel()
        Me.BsLabel6 = New RalmeVio.BsLabel()
        Me.BsLabel5 = New RalmeVio.BsLabel()
        Me.BsLabel4 = New RalmeVio.BsLabel()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(422, 196)
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(327, 196)
        Me.BtOK.Text = "&Save"
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.TxAmountCode41d)
        Me.BsGroupBox1.Controls.Add(Me.TxAmountCode41c)
        Me.BsGroupBox1.Controls.Add(Me.TxAmountCode41b)
        Me.BsGroupBox1.Controls.Add(Me.TxAmountCode41a)
        Me.BsGroupBox1.Controls.Add(Me.TxAmountCode40d)
        Me.BsGroupBox1.Controls.Add(Me.TxAmountCode40c)
        Me.BsGroupBox1.Controls.Add(Me.TxAmountCode40b)
        Me.BsGroupBox1.Controls.Add(Me.TxAmountCode40a)
        Me.BsGroupBox1.Controls.Add(Me.TxAmountCode39d)
        Me.BsGroupBox1.Controls.Add(Me.TxAmountCode39c)
        Me.BsGroupBox1.Controls.Add(Me.TxAmountCode39b)
        Me.BsGroupBox1.Controls.Add(Me.TxAmountCode39a)
        Me.BsGroupBox1.Controls.Add(Me.CmCode41d)
        Me.BsGroupBox1.Controls.Add(Me.CmCode41c)
        Me.BsGroupBox1.Controls.Add(Me.CmCode41b)
        Me.BsGroupBox1.Controls.Add(Me.CmCode41a)
        Me.BsGroupBox1.Controls.Add(Me.CmCode40d)
        Me.BsGroupBox1.Controls.Add(Me.CmCode40c)
        Me.BsGroupBox1.Controls.Add(Me.CmCode40b)
        Me.BsGroupBox1.Controls.Add(Me.CmCode40a)
        Me.BsGroupBox1.Controls.Add(Me.CmCode39d)
        Me.BsGroupBox1.Controls.Add(Me.CmCode39c)
        Me.BsGroupBox1.Controls.Add(Me.CmCode39b)
        Me.BsGroupBox1.Controls.Add(Me.CmCode39a)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel10)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel9)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel8)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel7)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel6)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel5)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel4)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel3)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(493, 179)
        Me.BsGroupBox1.TabIndex = 9
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Value Codes"
        '
        'TxAmountCode41d
        '
        Me.TxAmountCode41d.ExcludeMaskFromValue = False
        Me.TxAmountCode41d.InputMask = "######0.00"
        Me.TxAmountCode41d.Location = New System.Drawing.Point(394, 137)
        Me.TxAmountCode41d.Name = "TxAmountCode41d"
        Me.TxAmountCode41d.Size = New System.Drawing.Size(62, 20)
        Me.TxAmountCode41d.TabIndex = 48
        Me.TxAmountCode41d.Text = "      0.00"
        Me.TxAmountCode41d.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmountCode41d.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxAmountCode41c
        '
        Me.TxAmountCode41c.ExcludeMaskFromValue = False
        Me.TxAmountCode41c.InputMask = "######0.00"
        Me.TxAmountCode41c.Location = New System.Drawing.Point(394, 109)
        Me.TxAmountCode41c.Name = "TxAmountCode41c"
        Me.TxAmountCode41c.Size = New System.Drawing.Size(62, 20)
        Me.TxAmountCode41c.TabIndex = 47
        Me.TxAmountCode41c.Text = "      0.00"
        Me.TxAmountCode41c.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmountCode41c.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxAmountCode41b
        '
        Me.TxAmountCode41b.ExcludeMaskFromValue = False
        Me.TxAmountCode41b.InputMask = "######0.00"
        Me.TxAmountCode41b.Location = New System.Drawing.Point(394, 81)
        Me.TxAmountCode41b.Name = "TxAmountCode41b"
        Me.TxAmountCode41b.Size = New System.Drawing.Size(62, 20)
        Me.TxAmountCode41b.TabIndex = 46
        Me.TxAmountCode41b.Text = "      0.00"
        Me.TxAmountCode41b.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmountCode41b.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxAmountCode41a
        '
        Me.TxAmountCode41a.ExcludeMaskFromValue = False
        Me.TxAmountCode41a.InputMask = "######0.00"
        Me.TxAmountCode41a.Location = New System.Drawing.Point(394, 53)
        Me.TxAmountCode41a.Name = "TxAmountCode41a"
        Me.TxAmountCode41a.Size = New System.Drawing.Size(62, 20)
        Me.TxAmountCode41a.TabIndex = 45
        Me.TxAmountCode41a.Text = "      0.00"
        Me.TxAmountCode41a.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmountCode41a.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxAmountCode40d
        '
        Me.TxAmountCode40d.ExcludeMaskFromValue = False
        Me.TxAmountCode40d.InputMask = "######0.00"
        Me.TxAmountCode40d.Location = New System.Drawing.Point(261, 137)
        Me.TxAmountCode40d.Name = "TxAmountCode40d"
        Me.TxAmountCode40d.Size = New System.Drawing.Size(62, 20)
        Me.TxAmountCode40d.TabIndex = 44
        Me.TxAmountCode40d.Text = "      0.00"
        Me.TxAmountCode40d.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmountCode40d.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxAmountCode40c
        '
        Me.TxAmountCode40c.ExcludeMaskFromValue = False
        Me.TxAmountCode40c.InputMask = "######0.00"
        Me.TxAmountCode40c.Location = New System.Drawing.Point(261, 109)
        Me.TxAmountCode40c.Name = "TxAmountCode40c"
        Me.TxAmountCode40c.Size = New System.Drawing.Size(62, 20)
        Me.TxAmountCode40c.TabIndex = 43
        Me.TxAmountCode40c.Text = "      0.00"
        Me.TxAmountCode40c.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmountCode40c.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxAmountCode40b
        '
        Me.TxAmountCode40b.ExcludeMaskFromValue = False
        Me.TxAmountCode40b.InputMask = "######0.00"
        Me.TxAmountCode40b.Location = New System.Drawing.Point(261, 81)
        Me.TxAmountCode40b.Name = "TxAmountCode40b"
        Me.TxAmountCode40b.Size = New System.Drawing.Size(62, 20)
        Me.TxAmountCode40b.TabIndex = 42
        Me.TxAmountCode40b.Text = "      0.00"
        Me.TxAmountCode40b.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmountCode40b.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxAmountCode40a
        '
        Me.TxAmountCode40a.ExcludeMaskFromValue = False
        Me.TxAmountCode40a.InputMask = "######0.00"
        Me.TxAmountCode40a.Location = New System.Drawing.Point(261, 53)
        Me.TxAmountCode40a.Name = "TxAmountCode40a"
        Me.TxAmountCode40a.Size = New System.Drawing.Size(62, 20)
        Me.TxAmountCode40a.TabIndex = 41
        Me.TxAmountCode40a.Text = "      0.00"
        Me.TxAmountCode40a.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmountCode40a.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxAmountCode39d
        '
        Me.TxAmountCode39d.ExcludeMaskFromValue = False
        Me.TxAmountCode39d.InputMask = "######0.00"
        Me.TxAmountCode39d.Location = New System.Drawing.Point(122, 137)
        Me.TxAmountCode39d.Name = "TxAmountCode39d"
        Me.TxAmountCode39d.Size = New System.Drawing.Size(62, 20)
        Me.TxAmountCode39d.TabIndex = 40
        Me.TxAmountCode39d.Text = "      0.00"
        Me.TxAmountCode39d.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmountCode39d.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxAmountCode39c
        '
        Me.TxAmountCode39c.ExcludeMaskFromValue = False
        Me.TxAmountCode39c.InputMask = "######0.00"
        Me.TxAmountCode39c.Location = New System.Drawing.Point(122, 109)
        Me.TxAmountCode39c.Name = "TxAmountCode39c"
        Me.TxAmountCode39c.Size = New System.Drawing.Size(62, 20)
        Me.TxAmountCode39c.TabIndex = 39
        Me.TxAmountCode39c.Text = "      0.00"
        Me.TxAmountCode39c.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmountCode39c.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxAmountCode39b
        '
        Me.TxAmountCode39b.ExcludeMaskFromValue = False
        Me.TxAmountCode39b.InputMask = "######0.00"
        Me.TxAmountCode39b.Location = New System.Drawing.Point(122, 81)
        Me.TxAmountCode39b.Name = "TxAmountCode39b"
        Me.TxAmountCode39b.Size = New System.Drawing.Size(62, 20)
        Me.TxAmountCode39b.TabIndex = 38
        Me.TxAmountCode39b.Text = "      0.00"
        Me.TxAmountCode39b.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmountCode39b.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxAmountCode39a
        '
        Me.TxAmountCode39a.ExcludeMaskFromValue = False
        Me.TxAmountCode39a.InputMask = "######0.00"
        Me.TxAmountCode39a.Location = New System.Drawing.Point(122, 53)
        Me.TxAmountCode39a.Name = "TxAmountCode39a"
        Me.TxAmountCode39a.Size = New System.Drawing.Size(62, 20)
        Me.TxAmountCode39a.TabIndex = 37
        Me.TxAmountCode39a.Text = "      0.00"
        Me.TxAmountCode39a.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmountCode39a.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'CmCode41d
        '
        Me.CmCode41d.AllowAddItem = False
        Me.CmCode41d.AllowAllProviders = False
        Me.CmCode41d.AllowDrop = True
        Me.CmCode41d.AllowEditItem = False
        Me.CmCode41d.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCode41d.FormattingEnabled = True
        Me.CmCode41d.IntegralHeight = False
        Me.CmCode41d.IsGreenEmptyAlways = False
        Me.CmCode41d.IsMandatory = False
        Me.CmCode41d.Location = New System.Drawing.Point(326, 137)
        Me.CmCode41d.Name = "CmCode41d"
        Me.CmCode41d.Size = New System.Drawing.Size(62, 21)
        Me.CmCode41d.TabIndex = 21
        '
        'CmCode41c
        '
        Me.CmCode41c.AllowAddItem = False
        Me.CmCode41c.AllowAllProviders = False
        Me.CmCode41c.AllowDrop = True
        Me.CmCode41c.AllowEditItem = False
        Me.CmCode41c.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCode41c.FormattingEnabled = True
        Me.CmCode41c.IntegralHeight = False
        Me.CmCode41c.IsGreenEmptyAlways = False
        Me.CmCode41c.IsMandatory = False
        Me.CmCode41c.Location = New System.Drawing.Point(326, 109)
        Me.CmCode41c.Name = "CmCode41c"
        Me.CmCode41c.Size = New System.Drawing.Size(62, 21)
        Me.CmCode41c.TabIndex = 20
        '
        'CmCode41b
        '
        Me.CmCode41b.AllowAddItem = False
        Me.CmCode41b.AllowAllProviders = False
        Me.CmCode41b.AllowDrop = True
        Me.CmCode41b.AllowEditItem = False
        Me.CmCode41b.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCode41b.FormattingEnabled = True
        Me.CmCode41b.IntegralHeight = False
        Me.CmCode41b.IsGreenEmptyAlways = False
        Me.CmCode41b.IsMandatory = False
        Me.CmCode41b.Location = New System.Drawing.Point(326, 81)
        Me.CmCode41b.Name = "CmCode41b"
        Me.CmCode41b.Size = New System.Drawing.Size(62, 21)
        Me.CmCode41b.TabIndex = 19
        '
        'CmCode41a
        '
        Me.CmCode41a.AllowAddItem = False
        Me.CmCode41a.AllowAllProviders = False
        Me.CmCode41a.AllowDrop = True
        Me.CmCode41a.AllowEditItem = False
        Me.CmCode41a.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCode41a.FormattingEnabled = True
        Me.CmCode41a.IntegralHeight = False
        Me.CmCode41a.IsGreenEmptyAlways = False
        Me.CmCode41a.IsMandatory = False
        Me.CmCode41a.Location = New System.Drawing.Point(326, 53)
        Me.CmCode41a.Name = "CmCode41a"
        Me.CmCode41a.Size = New System.Drawing.Size(62, 21)
        Me.CmCode41a.TabIndex = 18
        '
        'CmCode40d
        '
        Me.CmCode40d.AllowAddItem = False
        Me.CmCode40d.AllowAllProviders = False
        Me.CmCode40d.AllowDrop = True
        Me.CmCode40d.AllowEditItem = False
        Me.CmCode40d.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCode40d.FormattingEnabled = True
        Me.CmCode40d.IntegralHeight = False
        Me.CmCode40d.IsGreenEmptyAlways = False
        Me.CmCode40d.IsMandatory = False
        Me.CmCode40d.Location = New System.Drawing.Point(193, 137)
        Me.CmCode40d.Name = "CmCode40d"
        Me.CmCode40d.Size = New System.Drawing.Size(62, 21)
        Me.CmCode40d.TabIndex = 17
        '
        'CmCode40c
        '
        Me.CmCode40c.AllowAddItem = False
        Me.CmCode40c.AllowAllProviders = False
        Me.CmCode40c.AllowDrop = True
        Me.CmCode40c.AllowEditItem = False
        Me.CmCode40c.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCode40c.FormattingEnabled = True
        Me.CmCode40c.IntegralHeight = False
        Me.CmCode40c.IsGreenEmptyAlways = False
        Me.CmCode40c.IsMandatory = False
        Me.CmCode40c.Location = New System.Drawing.Point(193, 109)
        Me.CmCode40c.Name = "CmCode40c"
        Me.CmCode40c.Size = New System.Drawing.Size(62, 21)
        Me.CmCode40c.TabIndex = 16
        '
        'CmCode40b
        '
        Me.CmCode40b.AllowAddItem = False
        Me.CmCode40b.AllowAllProviders = False
        Me.CmCode40b.AllowDrop = True
        Me.CmCode40b.AllowEditItem = False
        Me.CmCode40b.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCode40b.FormattingEnabled = True
        Me.CmCode40b.IntegralHeight = False
        Me.CmCode40b.IsGreenEmptyAlways = False
        Me.CmCode40b.IsMandatory = False
        Me.CmCode40b.Location = New System.Drawing.Point(193, 81)
        Me.CmCode40b.Name = "CmCode40b"
        Me.CmCode40b.Size = New System.Drawing.Size(62, 21)
        Me.CmCode40b.TabIndex = 15
        '
        'CmCode40a
        '
        Me.CmCode40a.AllowAddItem = False
        Me.CmCode40a.AllowAllProviders = False
        Me.CmCode40a.AllowDrop = True
        Me.CmCode40a.AllowEditItem = False
        Me.CmCode40a.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCode40a.FormattingEnabled = True
        Me.CmCode40a.IntegralHeight = False
        Me.CmCode40a.IsGreenEmptyAlways = False
        Me.CmCode40a.IsMandatory = False
        Me.CmCode40a.Location = New System.Drawing.Point(193, 53)
        Me.CmCode40a.Name = "CmCode40a"
        Me.CmCode40a.Size = New System.Drawing.Size(62, 21)
        Me.CmCode40a.TabIndex = 14
        '
        'CmCode39d
        '
        Me.CmCode39d.AllowAddItem = False
        Me.CmCode39d.AllowAllProviders = False
        Me.CmCode39d.AllowDrop = True
        Me.CmCode39d.AllowEditItem = False
        Me.CmCode39d.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCode39d.FormattingEnabled = True
        Me.CmCode39d.IntegralHeight = False
        Me.CmCode39d.IsGreenEmptyAlways = False
        Me.CmCode39d.IsMandatory = False
        Me.CmCode39d.Location = New System.Drawing.Point(54, 137)
        Me.CmCode39d.Name = "CmCode39d"
        Me.CmCode39d.Size = New System.Drawing.Size(62, 21)
        Me.CmCode39d.TabIndex = 13
        '
        'CmCode39c
        '
        Me.CmCode39c.AllowAddItem = False
        Me.CmCode39c.AllowAllProviders = False
        Me.CmCode39c.AllowDrop = True
        Me.CmCode39c.AllowEditItem = False
        Me.CmCode39c.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCode39c.FormattingEnabled = True
        Me.CmCode39c.IntegralHeight = False
        Me.CmCode39c.IsGreenEmptyAlways = False
        Me.CmCode39c.IsMandatory = False
        Me.CmCode39c.Location = New System.Drawing.Point(54, 109)
        Me.CmCode39c.Name = "CmCode39c"
        Me.CmCode39c.Size = New System.Drawing.Size(62, 21)
        Me.CmCode39c.TabIndex = 12
        '
        'CmCode39b
        '
        Me.CmCode39b.AllowAddItem = False
        Me.CmCode39b.AllowAllProviders = False
        Me.CmCode39b.AllowDrop = True
        Me.CmCode39b.AllowEditItem = False
        Me.CmCode39b.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCode39b.FormattingEnabled = True
        Me.CmCode39b.IntegralHeight = False
        Me.CmCode39b.IsGreenEmptyAlways = False
        Me.CmCode39b.IsMandatory = False
        Me.CmCode39b.Location = New System.Drawing.Point(54, 81)
        Me.CmCode39b.Name = "CmCode39b"
        Me.CmCode39b.Size = New System.Drawing.Size(62, 21)
        Me.CmCode39b.TabIndex = 11
        '
        'CmCode39a
        '
        Me.CmCode39a.AllowAddItem = False
        Me.CmCode39a.AllowAllProviders = False
        Me.CmCode39a.AllowDrop = True
        Me.CmCode39a.AllowEditItem = False
        Me.CmCode39a.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCode39a.FormattingEnabled = True
        Me.CmCode39a.IntegralHeight = False
        Me.CmCode39a.IsGreenEmptyAlways = False
        Me.CmCode39a.IsMandatory = False
        Me.CmCode39a.Location = New System.Drawing.Point(54, 53)
        Me.CmCode39a.Name = "CmCode39a"
        Me.CmCode39a.Size = New System.Drawing.Size(62, 21)
        Me.CmCode39a.TabIndex = 10
        '
        'BsLabel10
        '
        Me.BsLabel10.Location = New System.Drawing.Point(394, 28)
        Me.BsLabel10.Name = "BsLabel10"
        Me.BsLabel10.Size = New System.Drawing.Size(62, 23)
        Me.BsLabel10.TabIndex = 9
        Me.BsLabel10.Text = "Amount"
        Me.BsLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel9
        '
        Me.BsLabel9.Location = New System.Drawing.Point(258, 28)
        Me.BsLabel9.Name = "BsLabel9"
        Me.BsLabel9.Size = New System.Drawing.Size(62, 23)
        Me.BsLabel9.TabIndex = 8
        Me.BsLabel9.Text = "Amount"
        Me.BsLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel8
        '
        Me.BsLabel8.Location = New System.Drawing.Point(122, 28)
        Me.BsLabel8.Name = "BsLabel8"
        Me.BsLabel8.Size = New System.Drawing.Size(62, 23)
        Me.BsLabel8.TabIndex = 7
        Me.BsLabel8.Text = "Amount"
        Me.BsLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel7
        '
        Me.BsLabel7.Location = New System.Drawing.Point(326, 28)
        Me.BsLabel7.Name = "BsLabel7"
        Me.BsLabel7.Size = New System.Drawing.Size(62, 23)
        Me.BsLabel7.TabIndex = 6
        Me.BsLabel7.Text = "41 Code"
        Me.BsLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel6
        '
        Me.BsLabel6.Location = New System.Drawing.Point(190, 28)
        Me.BsLabel6.Name = "BsLabel6"
        Me.BsLabel6.Size = New System.Drawing.Size(62, 23)
        Me.BsLabel6.TabIndex = 5
        Me.BsLabel6.Text = "40 Code"
        Me.BsLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel5
        '
        Me.BsLabel5.Location = New System.Drawing.Point(54, 28)
        Me.BsLabel5.Name = "BsLabel5"
        Me.BsLabel5.Size = New System.Drawing.Size(62, 23)
        Me.BsLabel5.TabIndex = 4
        Me.BsLabel5.Text = "39 Code"
        Me.BsLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel4
        '
        Me.BsLabel4.Location = New System.Drawing.Point(24, 135)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(24, 23)
        Me.BsLabel4.TabIndex = 3
        Me.BsLabel4.Text = "d"
        Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel3
        '
        Me.BsLabel3.Location = New System.Drawing.Point(24, 107)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(24, 23)
        Me.BsLabel3.TabIndex = 2
        Me.BsLabel3.Text = "c"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel2
        '
        Me.BsLabel2.Location = New System.Drawing.Point(24, 79)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(24, 23)
        Me.BsLabel2.TabIndex = 1
        Me.BsLabel2.Text = "b"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(24, 51)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(24, 23)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "a"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrUB04ValueCodesEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(517, 224)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.MinimizeBox = False
        Me.Name = "FrUB04ValueCodesEdit"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents CmCode41d As RalmeVio.spCmbUB04ValueCodes
    Friend WithEvents CmCode41c As RalmeVio.spCmbUB04ValueCodes
    Friend WithEvents CmCode41b As RalmeVio.spCmbUB04ValueCodes
    Friend WithEvents CmCode41a As RalmeVio.spCmbUB04ValueCodes
    Friend WithEvents CmCode40d As RalmeVio.spCmbUB04ValueCodes
    Friend WithEvents CmCode40c As RalmeVio.spCmbUB04ValueCodes
    Friend WithEvents CmCode40b As RalmeVio.spCmbUB04ValueCodes
    Friend WithEvents CmCode40a As RalmeVio.spCmbUB04ValueCodes
    Friend WithEvents CmCode39d As RalmeVio.spCmbUB04ValueCodes
    Friend WithEvents CmCode39c As RalmeVio.spCmbUB04ValueCodes
    Friend WithEvents CmCode39b As RalmeVio.spCmbUB04ValueCodes
    Friend WithEvents CmCode39a As RalmeVio.spCmbUB04ValueCodes
    Friend WithEvents BsLabel10 As RalmeVio.BsLabel
    Friend WithEvents BsLabel9 As RalmeVio.BsLabel
    Friend WithEvents BsLabel8 As RalmeVio.BsLabel
    Friend WithEvents BsLabel7 As RalmeVio.BsLabel
    Friend WithEvents BsLabel6 As RalmeVio.BsLabel
    Friend WithEvents TxAmountCode41d As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxAmountCode41c As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxAmountCode41b As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxAmountCode41a As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxAmountCode40d As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxAmountCode40c As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxAmountCode40b As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxAmountCode40a As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxAmountCode39d As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxAmountCode39c As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxAmountCode39b As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxAmountCode39a As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents BsLabel3 As RalmeVio.BsLabel
    Friend WithEvents BsLabel4 As RalmeVio.BsLabel
    Friend WithEvents BsLabel5 As RalmeVio.BsLabel
    Friend WithEvents BsGroupBox1 As RalmeVio.BsGroupBox
End Class
