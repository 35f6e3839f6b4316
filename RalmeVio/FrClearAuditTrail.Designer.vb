<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrClearAuditTrail
    Inherits bsFormRf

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrClearAuditTrail))
        Me.SpBox1 = New RalmeVio.spBox
        Me.BtCancel = New RalmeVio.bsBtCancel
        Me.Lbdays = New RalmeVio.BsLabel
        Me.NumUDdaysNo = New System.Windows.Forms.NumericUpDown
        Me.BtOk = New RalmeVio.bsBtOk
        Me.BsLabel1 = New RalmeVio.BsLabel
        Me.BsLabel2 = New RalmeVio.BsLabel
        CType(Me.NumUDdaysNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(7, 10)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(305, 89)
        Me.SpBox1.TabIndex = 1
        Me.SpBox1.TabStop = False
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(222, 105)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 7
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbdays
        '
        Me.Lbdays.AutoSize = True
        Me.Lbdays.Location = New System.Drawing.Point(219, 23)
        Me.Lbdays.Name = "Lbdays"
        Me.Lbdays.Size = New System.Drawing.Size(31, 13)
        Me.Lbdays.TabIndex = 107
        Me.Lbdays.Text = "Days"
        '
        'NumUDdaysNo
        '
        Me.NumUDdaysNo.Location = New System.Drawing.Point(157, 21)
        Me.NumUDdaysNo.Maximum = New Decimal(New Integer() {2557, 0, 0, 0})
        Me.NumUDdaysNo.Name = "NumUDdaysNo"
        Me.NumUDdaysNo.Size = New System.Drawing.Size(52, 20)
        Me.NumUDdaysNo.TabIndex = 110
        '
        'BtOk
        '
        Me.BtOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOk.Hint = ""
        Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk.Location = New System.Drawing.Point(119, 105)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(90, 25)
        Me.BtOk.TabIndex = 111
        Me.BtOk.Text = "&OK"
        Me.BtOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(12, 23)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(135, 13)
        Me.BsLabel1.TabIndex = 112
        Me.BsLabel1.Text = "Keep Audit Trail History for "
        '
        'BsLabel2
        '
        Me.BsLabel2.Location = New System.Drawing.Point(12, 50)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(294, 37)
        Me.BsLabel2.TabIndex = 113
        Me.BsLabel2.Text = "If you want to disable Audit Trail Auto  Deletion (not recommended), please set h" & _
            "istory days to 0"
        '
        'FrClearAuditTrail
        '
        Me.AcceptButton = Me.BtOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(318, 139)
        Me.ControlBox = False
        Me.Controls.Add(Me.BsLabel2)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.BtOk)
        Me.Controls.Add(Me.NumUDdaysNo)
        Me.Controls.Add(Me.Lbdays)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.SpBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrClearAuditTrail"
        Me.Text = "Audit Trail Clear "
        CType(Me.NumUDdaysNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents Lbdays As RalmeVio.BsLabel
    Friend WithEvents NumUDdaysNo As System.Windows.Forms.NumericUpDown
    Friend WithEvents BtOk As RalmeVio.bsBtOk
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
End Class
