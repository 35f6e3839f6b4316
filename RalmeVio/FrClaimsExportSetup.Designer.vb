Partial Class FrClaimsExportSetup
    Inherits bsFormOkCancel

    Friend WithEvents CmSex As bsComboBox
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents LbCity As BsLabel
    Friend WithEvents TxCity As bsTextbox
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents BsLabel4 As BsLabel
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents CmProcCode As spCmbProcCode
    Friend WithEvents TxPrimaryDx As bsTextbox
    Friend WithEvents LbSex As BsLabel
    Friend WithEvents TxAgeTo As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxAgeFrom As System.Windows.Forms.NumericUpDown
    Friend WithEvents BsGroupBox1 As BsGroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.TxAgeTo = New System.Windows.Forms.NumericUpDown()
        Me.TxAgeFrom = New System.Windows.Forms.NumericUpDown()
        Me.TxPrimaryDx = New RalmeVio.bsTextbox()
        Me.CmProcCode = New RalmeVio.spCmbProcCode()
        Me.BsLabel4 = New RalmeVio.BsLabel()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.LbCity = New RalmeVio.BsLabel()
        Me.TxCity = New RalmeVio.bsTextbox()
        Me.LbSex = New RalmeVio.BsLabel()
        Me.CmSex = New RalmeVio.bsComboBox()
        Me.BsGroupBox1.SuspendLayout()
        CType(Me.TxAgeTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxAgeFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(177, 197)
        Me.BtCancel.TabIndex = 2
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(82, 197)
        Me.BtOK.TabIndex = 1
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.TxAgeTo)
        Me.BsGroupBox1.Controls.Add(Me.TxAgeFrom)
        Me.BsGroupBox1.Controls.Add(Me.TxPrimaryDx)
        Me.BsGroupBox1.Controls.Add(Me.CmProcCode)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel4)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel3)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Controls.Add(Me.LbCity)
        Me.BsGroupBox1.Controls.Add(Me.TxCity)
        Me.BsGroupBox1.Controls.Add(Me.LbSex)
        Me.BsGroupBox1.Controls.Add(Me.CmSex)
        Me.BsGroupBox1.Location = New System.Drawing.Point(13, 13)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(249, 176)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Export Filters"
        '
        'TxAgeTo
        '
        Me.TxAgeTo.Location = New System.Drawing.Point(181, 30)
        Me.TxAgeTo.Maximum = New Decimal(New Integer() {150, 0, 0, 0})
        Me.TxAgeTo.Name = "TxAgeTo"
        Me.TxAgeTo.Size = New System.Drawing.Size(50, 20)
        Me.TxAgeTo.TabIndex = 1
        '
        'TxAgeFrom
        '
        Me.TxAgeFrom.Location = New System.Drawing.Point(99, 30)
        Me.TxAgeFrom.Name = "TxAgeFrom"
        Me.TxAgeFrom.Size = New System.Drawing.Size(50, 20)
        Me.TxAgeFrom.TabIndex = 0
        '
        'TxPrimaryDx
        '
        Me.TxPrimaryDx.IsGreenEmptyAlways = False
        Me.TxPrimaryDx.IsMandatory = False
        Me.TxPrimaryDx.Location = New System.Drawing.Point(99, 110)
        Me.TxPrimaryDx.MaxLength = 30
        Me.TxPrimaryDx.Name = "TxPrimaryDx"
        Me.TxPrimaryDx.Size = New System.Drawing.Size(92, 20)
        Me.TxPrimaryDx.TabIndex = 4
        '
        'CmProcCode
        '
        Me.CmProcCode.AllowAddItem = False
        Me.CmProcCode.AllowAllProviders = False
        Me.CmProcCode.AllowDrop = True
        Me.CmProcCode.AllowEditItem = False
        Me.CmProcCode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProcCode.FormattingEnabled = True
        Me.CmProcCode.IntegralHeight = False
        Me.CmProcCode.IsGreenEmptyAlways = False
        Me.CmProcCode.IsMandatory = False
        Me.CmProcCode.Location = New System.Drawing.Point(99, 135)
        Me.CmProcCode.Name = "CmProcCode"
        Me.CmProcCode.Size = New System.Drawing.Size(96, 21)
        Me.CmProcCode.TabIndex = 5
        '
        'BsLabel4
        '
        Me.BsLabel4.AutoSize = True
        Me.BsLabel4.Location = New System.Drawing.Point(33, 138)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(59, 13)
        Me.BsLabel4.TabIndex = 25
        Me.BsLabel4.Text = "CPT Code:"
        Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel3
        '
        Me.BsLabel3.AutoSize = True
        Me.BsLabel3.Location = New System.Drawing.Point(33, 110)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(60, 13)
        Me.BsLabel3.TabIndex = 24
        Me.BsLabel3.Text = "Primary Dx:"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(155, 34)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(20, 13)
        Me.BsLabel2.TabIndex = 22
        Me.BsLabel2.Text = "To"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(21, 30)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(72, 13)
        Me.BsLabel1.TabIndex = 20
        Me.BsLabel1.Text = "Patient's Age:"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbCity
        '
        Me.LbCity.AutoSize = True
        Me.LbCity.Location = New System.Drawing.Point(66, 84)
        Me.LbCity.Name = "LbCity"
        Me.LbCity.Size = New System.Drawing.Size(27, 13)
        Me.LbCity.TabIndex = 18
        Me.LbCity.Text = "City:"
        Me.LbCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCity
        '
        Me.TxCity.IsGreenEmptyAlways = False
        Me.TxCity.IsMandatory = False
        Me.TxCity.Location = New System.Drawing.Point(99, 81)
        Me.TxCity.MaxLength = 30
        Me.TxCity.Name = "TxCity"
        Me.TxCity.Size = New System.Drawing.Size(92, 20)
        Me.TxCity.TabIndex = 3
        '
        'LbSex
        '
        Me.LbSex.AutoSize = True
        Me.LbSex.Location = New System.Drawing.Point(65, 57)
        Me.LbSex.Name = "LbSex"
        Me.LbSex.Size = New System.Drawing.Size(28, 13)
        Me.LbSex.TabIndex = 16
        Me.LbSex.Text = "Sex:"
        Me.LbSex.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmSex
        '
        Me.CmSex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmSex.IsGreenEmptyAlways = False
        Me.CmSex.IsMandatory = False
        Me.CmSex.ItemHeight = 13
        Me.CmSex.Items.AddRange(New Object() {"F", "M", " "})
        Me.CmSex.Location = New System.Drawing.Point(99, 54)
        Me.CmSex.Name = "CmSex"
        Me.CmSex.Size = New System.Drawing.Size(40, 21)
        Me.CmSex.TabIndex = 2
        '
        'FrClaimsExportSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(272, 225)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.MinimizeBox = False
        Me.Name = "FrClaimsExportSetup"
        Me.Text = "Claims Export Setup"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        CType(Me.TxAgeTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxAgeFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
