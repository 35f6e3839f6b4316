<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrUBOccurCodeEdit
    Inherits bsFormRf

    Friend WithEvents TxName As bsTextbox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxCode As bsTextbox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtSave As bsBtSave
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents GroupBox1 As GroupBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrUBOccurCodeEdit))
        Me.TxName = New RalmeVio.bsTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxCode = New RalmeVio.bsTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxName
        '
        Me.TxName.IsGreenEmptyAlways = False
        Me.TxName.IsMandatory = False
        Me.TxName.Location = New System.Drawing.Point(127, 68)
        Me.TxName.Margin = New System.Windows.Forms.Padding(4)
        Me.TxName.MaxLength = 40
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(392, 22)
        Me.TxName.TabIndex = 99
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(33, 68)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 25)
        Me.Label2.TabIndex = 95
        Me.Label2.Text = "Description:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCode
        '
        Me.TxCode.IsGreenEmptyAlways = False
        Me.TxCode.IsMandatory = False
        Me.TxCode.Location = New System.Drawing.Point(127, 32)
        Me.TxCode.Margin = New System.Windows.Forms.Padding(4)
        Me.TxCode.MaxLength = 16
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(131, 22)
        Me.TxCode.TabIndex = 97
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(33, 32)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 25)
        Me.Label1.TabIndex = 94
        Me.Label1.Text = "Code:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(326, 138)
        Me.BtSave.Margin = New System.Windows.Forms.Padding(4)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(120, 31)
        Me.BtSave.TabIndex = 100
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(452, 138)
        Me.BtCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(120, 31)
        Me.BtCancel.TabIndex = 101
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxName)
        Me.GroupBox1.Controls.Add(Me.TxCode)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(560, 119)
        Me.GroupBox1.TabIndex = 102
        Me.GroupBox1.TabStop = False
        '
        'FrUBOccurCodeEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(585, 180)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrUBOccurCodeEdit"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
