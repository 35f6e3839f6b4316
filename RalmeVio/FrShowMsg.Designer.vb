<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrShowMsg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrShowMsg))
        Me.BtOk = New RalmeVio.bsBtOk()
        Me.ChRunExplorer = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LbInfo = New System.Windows.Forms.Label()
        Me.TxFile = New RalmeVio.bsTextbox()
        Me.SpBox1 = New RalmeVio.spBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtOk
        '
        Me.BtOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtOk.Hint = ""
        Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk.Location = New System.Drawing.Point(270, 110)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(90, 25)
        Me.BtOk.TabIndex = 1
        Me.BtOk.Text = "&OK"
        Me.BtOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChRunExplorer
        '
        Me.ChRunExplorer.AutoSize = True
        Me.ChRunExplorer.Location = New System.Drawing.Point(65, 70)
        Me.ChRunExplorer.Name = "ChRunExplorer"
        Me.ChRunExplorer.Size = New System.Drawing.Size(29, 17)
        Me.ChRunExplorer.TabIndex = 3
        Me.ChRunExplorer.Text = "."
        Me.ChRunExplorer.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.TBELECTRONIC
        Me.PictureBox1.Location = New System.Drawing.Point(20, 35)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'LbInfo
        '
        Me.LbInfo.AutoSize = True
        Me.LbInfo.Location = New System.Drawing.Point(65, 20)
        Me.LbInfo.Name = "LbInfo"
        Me.LbInfo.Size = New System.Drawing.Size(182, 13)
        Me.LbInfo.TabIndex = 0
        Me.LbInfo.Text = "Claims were successfully exported to "
        '
        'TxFile
        '
        Me.TxFile.Location = New System.Drawing.Point(65, 40)
        Me.TxFile.Name = "TxFile"
        Me.TxFile.ReadOnly = True
        Me.TxFile.Size = New System.Drawing.Size(285, 20)
        Me.TxFile.TabIndex = 2
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(355, 100)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'FrShowMsg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtOk
        Me.ClientSize = New System.Drawing.Size(365, 139)
        Me.Controls.Add(Me.TxFile)
        Me.Controls.Add(Me.LbInfo)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.ChRunExplorer)
        Me.Controls.Add(Me.BtOk)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrShowMsg"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtOk As bsBtOk
    Friend WithEvents ChRunExplorer As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LbInfo As System.Windows.Forms.Label
    Friend WithEvents TxFile As bsTextbox
    Friend WithEvents SpBox1 As RalmeVio.spBox
End Class
