<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrShowError
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ChHideForm As System.Windows.Forms.CheckBox
    Friend WithEvents BtOk As RalmeVio.BtZentevel
    Friend WithEvents BtRemoteSupport As RalmeVio.BtZentevel
    Friend WithEvents Bx1 As System.Windows.Forms.GroupBox
    Friend WithEvents LbMessage As System.Windows.Forms.RichTextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrShowError))
        Me.BtOk = New Global.RalmeVio.BtZentevel()
        Me.BtRemoteSupport = New Global.RalmeVio.BtZentevel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ChHideForm = New System.Windows.Forms.CheckBox()
        Me.Bx1 = New System.Windows.Forms.GroupBox()
        Me.LbMessage = New System.Windows.Forms.RichTextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Bx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtOk
        '
        Me.BtOk.BackColor = System.Drawing.SystemColors.Control
        Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtOk.Location = New System.Drawing.Point(360, 160)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(75, 23)
        Me.BtOk.TabIndex = 2
        Me.BtOk.Text = "&Ok"
        Me.BtOk.UseVisualStyleBackColor = False
        '
        'BtRemoteSupport
        '
        Me.BtRemoteSupport.BackColor = System.Drawing.SystemColors.Control
        Me.BtRemoteSupport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRemoteSupport.Location = New System.Drawing.Point(225, 160)
        Me.BtRemoteSupport.Name = "BtRemoteSupport"
        Me.BtRemoteSupport.Size = New System.Drawing.Size(120, 23)
        Me.BtRemoteSupport.TabIndex = 3
        Me.BtRemoteSupport.Text = "Remote Support"
        Me.BtRemoteSupport.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(10, 15)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'ChHideForm
        '
        Me.ChHideForm.Location = New System.Drawing.Point(5, 160)
        Me.ChHideForm.Name = "ChHideForm"
        Me.ChHideForm.Size = New System.Drawing.Size(185, 24)
        Me.ChHideForm.TabIndex = 1
        Me.ChHideForm.Text = "&don't show this message again"
        '
        'Bx1
        '
        Me.Bx1.Controls.Add(Me.LbMessage)
        Me.Bx1.Location = New System.Drawing.Point(5, 0)
        Me.Bx1.Name = "Bx1"
        Me.Bx1.Size = New System.Drawing.Size(430, 155)
        Me.Bx1.TabIndex = 5
        Me.Bx1.TabStop = False
        '
        'LbMessage
        '
        Me.LbMessage.BackColor = System.Drawing.Color.Silver
        Me.LbMessage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LbMessage.Location = New System.Drawing.Point(65, 15)
        Me.LbMessage.Name = "LbMessage"
        Me.LbMessage.ReadOnly = True
        Me.LbMessage.Size = New System.Drawing.Size(355, 130)
        Me.LbMessage.TabIndex = 0
        Me.LbMessage.Text = "..."
        '
        'FrShowError
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.BtOk
        Me.ClientSize = New System.Drawing.Size(442, 186)
        Me.Controls.Add(Me.ChHideForm)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.BtRemoteSupport)
        Me.Controls.Add(Me.BtOk)
        Me.Controls.Add(Me.Bx1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(280, 150)
        Me.Name = "FrShowError"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "System Error"
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Bx1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
