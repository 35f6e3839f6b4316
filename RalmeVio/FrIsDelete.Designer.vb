<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrIsDelete
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrIsDelete))
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.BtOk1 = New RalmeVio.bsBtOk()
        Me.BtOk2 = New RalmeVio.bsBtOk()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(215, 60)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 91
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtOk1
        '
        Me.BtOk1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtOk1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOk1.Hint = ""
        Me.BtOk1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk1.Location = New System.Drawing.Point(15, 60)
        Me.BtOk1.Name = "BtOk1"
        Me.BtOk1.Size = New System.Drawing.Size(90, 25)
        Me.BtOk1.TabIndex = 92
        Me.BtOk1.Text = "&Whole "
        Me.BtOk1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtOk2
        '
        Me.BtOk2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtOk2.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOk2.Hint = ""
        Me.BtOk2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk2.Location = New System.Drawing.Point(115, 60)
        Me.BtOk2.Name = "BtOk2"
        Me.BtOk2.Size = New System.Drawing.Size(90, 25)
        Me.BtOk2.TabIndex = 93
        Me.BtOk2.Text = "&Forward"
        Me.BtOk2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(5, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(305, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Delete whole occurrence or this date forward?"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrIsDelete
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(317, 92)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtOk2)
        Me.Controls.Add(Me.BtOk1)
        Me.Controls.Add(Me.BtCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrIsDelete"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Delete Recurrence"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents BtOk1 As RalmeVio.bsBtOk
    Friend WithEvents BtOk2 As RalmeVio.bsBtOk
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
