<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrAutoCompleteEdit
    Inherits RalmeVio.bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrAutoCompleteEdit))
        Me.LbDate = New RalmeVio.BsLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New RalmeVio.spBox()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.TxShortcut = New System.Windows.Forms.TextBox()
        Me.TxPreview = New RalmeVio.bsRichTextBox()
        Me.SuspendLayout()
        '
        'LbDate
        '
        Me.LbDate.AutoSize = True
        Me.LbDate.Location = New System.Drawing.Point(10, 15)
        Me.LbDate.Name = "LbDate"
        Me.LbDate.Size = New System.Drawing.Size(50, 13)
        Me.LbDate.TabIndex = 0
        Me.LbDate.Text = "Shortcut:"
        Me.LbDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Text:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(565, 400)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(385, 410)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 91
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(480, 410)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 92
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxShortcut
        '
        Me.TxShortcut.Location = New System.Drawing.Point(70, 15)
        Me.TxShortcut.MaxLength = 10
        Me.TxShortcut.Name = "TxShortcut"
        Me.TxShortcut.Size = New System.Drawing.Size(120, 20)
        Me.TxShortcut.TabIndex = 1
        '
        'TxPreview
        '
        Me.TxPreview.AcceptsTab = True
        Me.TxPreview.Location = New System.Drawing.Point(15, 70)
        Me.TxPreview.Name = "TxPreview"
        Me.TxPreview.Size = New System.Drawing.Size(545, 325)
        Me.TxPreview.TabIndex = 2
        Me.TxPreview.Text = ""
        '
        'FrAutoCompleteEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(576, 438)
        Me.Controls.Add(Me.TxPreview)
        Me.Controls.Add(Me.TxShortcut)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.LbDate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrAutoCompleteEdit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LbDate As BsLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As spBox
    Friend WithEvents BtSave As bsBtSave
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents TxShortcut As System.Windows.Forms.TextBox
    Friend WithEvents TxPreview As bsRichTextBox
End Class
