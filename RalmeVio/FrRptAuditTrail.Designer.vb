<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRptAuditTrail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRptAuditTrail))
        Me.LbTo = New RalmeVio.bsLabel
        Me.TxTo = New RalmeVio.bsMask.bsDateTextBox
        Me.TxFrom = New RalmeVio.bsMask.bsDateTextBox
        Me.LbFrom = New RalmeVio.bsLabel
        Me.SpBox1 = New RalmeVio.spBox
        Me.BtOk = New RalmeVio.bsBtOk
        Me.BtCancel = New RalmeVio.bsBtCancel
        Me.CmAuditTrail = New RalmeVio.spCmbAuditTrail
        Me.BtClear = New RalmeVio.BtZentevel
        Me.LbUser = New RalmeVio.bsLabel
        Me.SuspendLayout()
        '
        'LbTo
        '
        Me.LbTo.Location = New System.Drawing.Point(169, 69)
        Me.LbTo.Name = "LbTo"
        Me.LbTo.Size = New System.Drawing.Size(24, 20)
        Me.LbTo.TabIndex = 22
        Me.LbTo.Text = "To:"
        Me.LbTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxTo
        '
        Me.TxTo.ExcludeMaskFromValue = False
        Me.TxTo.IsGreenEmptyAlways = False
        Me.TxTo.IsMandatory = False
        Me.TxTo.Location = New System.Drawing.Point(212, 69)
        Me.TxTo.Name = "TxTo"
        Me.TxTo.Size = New System.Drawing.Size(70, 20)
        Me.TxTo.TabIndex = 28
        Me.TxTo.Text = "07/08/2004"
        Me.TxTo.Value = New Date(2004, 7, 8, 19, 59, 20, 421)
        '
        'TxFrom
        '
        Me.TxFrom.ExcludeMaskFromValue = False
        Me.TxFrom.IsGreenEmptyAlways = False
        Me.TxFrom.IsMandatory = False
        Me.TxFrom.Location = New System.Drawing.Point(84, 69)
        Me.TxFrom.Name = "TxFrom"
        Me.TxFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxFrom.TabIndex = 27
        Me.TxFrom.Text = "07/08/2004"
        Me.TxFrom.Value = New Date(2004, 7, 8, 19, 59, 13, 546)
        '
        'LbFrom
        '
        Me.LbFrom.Location = New System.Drawing.Point(39, 69)
        Me.LbFrom.Name = "LbFrom"
        Me.LbFrom.Size = New System.Drawing.Size(40, 20)
        Me.LbFrom.TabIndex = 23
        Me.LbFrom.Text = "From:"
        Me.LbFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(9, 9)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(310, 99)
        Me.SpBox1.TabIndex = 24
        Me.SpBox1.TabStop = False
        '
        'BtOk
        '
        Me.BtOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOk.Hint = ""
        Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk.Location = New System.Drawing.Point(9, 117)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(90, 25)
        Me.BtOk.TabIndex = 92
        Me.BtOk.Text = "&OK"
        Me.BtOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(105, 117)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 93
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmAuditTrail
        '
        Me.CmAuditTrail.AllowAddItem = False
        Me.CmAuditTrail.AllowAllProviders = True
        Me.CmAuditTrail.AllowDrop = True
        Me.CmAuditTrail.AllowEditItem = False
        Me.CmAuditTrail.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmAuditTrail.FormattingEnabled = True
        Me.CmAuditTrail.IntegralHeight = False
        Me.CmAuditTrail.IsGreenEmptyAlways = False
        Me.CmAuditTrail.IsMandatory = False
        Me.CmAuditTrail.Location = New System.Drawing.Point(86, 22)
        Me.CmAuditTrail.Name = "CmAuditTrail"
        Me.CmAuditTrail.Size = New System.Drawing.Size(109, 21)
        Me.CmAuditTrail.TabIndex = 94
        '
        'BtClear
        '
        Me.BtClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtClear.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClear.Hint = ""
        Me.BtClear.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtClear.Location = New System.Drawing.Point(229, 117)
        Me.BtClear.Name = "BtClear"
        Me.BtClear.Size = New System.Drawing.Size(90, 25)
        Me.BtClear.TabIndex = 95
        Me.BtClear.Text = "Clear Options"
        Me.BtClear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbUser
        '
        Me.LbUser.AutoSize = True
        Me.LbUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbUser.Location = New System.Drawing.Point(41, 25)
        Me.LbUser.Name = "LbUser"
        Me.LbUser.Size = New System.Drawing.Size(32, 13)
        Me.LbUser.TabIndex = 96
        Me.LbUser.Text = "User:"
        '
        'FrRptAuditTrail
        '
        Me.AcceptButton = Me.BtOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(331, 148)
        Me.ControlBox = False
        Me.Controls.Add(Me.LbUser)
        Me.Controls.Add(Me.BtClear)
        Me.Controls.Add(Me.CmAuditTrail)
        Me.Controls.Add(Me.BtOk)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.LbTo)
        Me.Controls.Add(Me.TxTo)
        Me.Controls.Add(Me.TxFrom)
        Me.Controls.Add(Me.LbFrom)
        Me.Controls.Add(Me.SpBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrRptAuditTrail"
        Me.Text = "Audit Trail Report"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LbTo As RalmeVio.bsLabel
    Friend WithEvents TxTo As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxFrom As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents LbFrom As RalmeVio.bsLabel
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents BtOk As RalmeVio.bsBtOk
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents CmAuditTrail As RalmeVio.spCmbAuditTrail
    Friend WithEvents BtClear As RalmeVio.BtZentevel
    Friend WithEvents LbUser As RalmeVio.bsLabel
End Class
