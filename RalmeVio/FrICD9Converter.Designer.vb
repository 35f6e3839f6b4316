<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrICD9Converter
    Inherits RalmeVio.bsFormOkCancel

    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents BsGroupBox2 As RalmeVio.BsGroupBox
    Friend WithEvents CmICD9 As RalmeVio.vsCmDiagnos
    Friend WithEvents BtFind As RalmeVio.bsBtFind
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TxICD9Name As RalmeVio.BsLabel
    Friend WithEvents BsGroupBox1 As RalmeVio.BsGroupBox
    Friend WithEvents LbApprox As RalmeVio.BsLabel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrICD9Converter))
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.LbApprox = New RalmeVio.BsLabel()
        Me.TxICD9Name = New RalmeVio.BsLabel()
        Me.BtFind = New RalmeVio.bsBtFind()
        Me.CmICD9 = New RalmeVio.vsCmDiagnos()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.BsGroupBox2 = New RalmeVio.BsGroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BsGroupBox1.SuspendLayout()
        Me.BsGroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(534, 545)
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(439, 545)
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.TxICD9Name)
        Me.BsGroupBox1.Controls.Add(Me.BtFind)
        Me.BsGroupBox1.Controls.Add(Me.CmICD9)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(612, 137)
        Me.BsGroupBox1.TabIndex = 9
        Me.BsGroupBox1.TabStop = False
        '
        'LbApprox
        '
        Me.LbApprox.AutoEllipsis = True
        Me.LbApprox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbApprox.ForeColor = System.Drawing.Color.Red
        Me.LbApprox.Location = New System.Drawing.Point(17, 545)
        Me.LbApprox.Name = "LbApprox"
        Me.LbApprox.Size = New System.Drawing.Size(317, 22)
        Me.LbApprox.TabIndex = 5
        Me.LbApprox.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxICD9Name
        '
        Me.TxICD9Name.AutoEllipsis = True
        Me.TxICD9Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxICD9Name.Location = New System.Drawing.Point(308, 101)
        Me.TxICD9Name.Name = "TxICD9Name"
        Me.TxICD9Name.Size = New System.Drawing.Size(287, 22)
        Me.TxICD9Name.TabIndex = 4
        Me.TxICD9Name.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtFind
        '
        Me.BtFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtFind.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtFind.Hint = ""
        Me.BtFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtFind.Location = New System.Drawing.Point(215, 98)
        Me.BtFind.Name = "BtFind"
        Me.BtFind.Size = New System.Drawing.Size(87, 25)
        Me.BtFind.TabIndex = 3
        Me.BtFind.Text = "&Find"
        Me.BtFind.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmICD9
        '
        Me.CmICD9.Location = New System.Drawing.Point(100, 101)
        Me.CmICD9.Name = "CmICD9"
        Me.CmICD9.Size = New System.Drawing.Size(109, 21)
        Me.CmICD9.TabIndex = 2
        Me.CmICD9.Value = 0
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel2.Location = New System.Drawing.Point(6, 104)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(88, 17)
        Me.BsLabel2.TabIndex = 1
        Me.BsLabel2.Text = "ICD-9 Code :"
        '
        'BsLabel1
        '
        Me.BsLabel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel1.Location = New System.Drawing.Point(6, 16)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(600, 79)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = resources.GetString("BsLabel1.Text")
        '
        'BsGroupBox2
        '
        Me.BsGroupBox2.Controls.Add(Me.Panel1)
        Me.BsGroupBox2.Location = New System.Drawing.Point(12, 155)
        Me.BsGroupBox2.Name = "BsGroupBox2"
        Me.BsGroupBox2.Size = New System.Drawing.Size(612, 384)
        Me.BsGroupBox2.TabIndex = 10
        Me.BsGroupBox2.TabStop = False
        Me.BsGroupBox2.Tag = ""
        Me.BsGroupBox2.Text = "Code Mapping"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 16)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(606, 365)
        Me.Panel1.TabIndex = 0
        '
        'FrICD9Converter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(629, 573)
        Me.Controls.Add(Me.LbApprox)
        Me.Controls.Add(Me.BsGroupBox2)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrICD9Converter"
        Me.Text = "ICD-9 to ICD-10 Converter"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox2, 0)
        Me.Controls.SetChildIndex(Me.LbApprox, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.BsGroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
