Partial Public Class FrClaimAlerts
  Inherits bsFormRf

  Private WithEvents GridAlerts As DataGridView
  Private WithEvents TxPatientAlertDays As NumericUpDown
  Private WithEvents BtClose As bsBtCancel
  Private LbPatientAlertDays, LbHelp As Label

  Private Sub InitializeComponent()
    Me.GridAlerts = New System.Windows.Forms.DataGridView()
    Me.TxPatientAlertDays = New System.Windows.Forms.NumericUpDown()
    Me.BtClose = New RalmeVio.bsBtCancel()
    Me.LbPatientAlertDays = New System.Windows.Forms.Label()
    Me.LbHelp = New System.Windows.Forms.Label()
    CType(Me.GridAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.TxPatientAlertDays, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'GridAlerts
    '
    Me.GridAlerts.AllowUserToAddRows = False
    Me.GridAlerts.AllowUserToDeleteRows = False
    Me.GridAlerts.AllowUserToResizeRows = False
    Me.GridAlerts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.GridAlerts.BackgroundColor = System.Drawing.SystemColors.Window
    Me.GridAlerts.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.GridAlerts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.GridAlerts.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
    Me.GridAlerts.Location = New System.Drawing.Point(12, 36)
    Me.GridAlerts.MultiSelect = False
    Me.GridAlerts.Name = "GridAlerts"
    Me.GridAlerts.RowHeadersVisible = False
    Me.GridAlerts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
    Me.GridAlerts.Size = New System.Drawing.Size(548, 323)
    Me.GridAlerts.StandardTab = False
    Me.GridAlerts.TabIndex = 0
    '
    'TxPatientAlertDays
    '
    Me.TxPatientAlertDays.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.TxPatientAlertDays.Location = New System.Drawing.Point(168, 371)
    Me.TxPatientAlertDays.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
    Me.TxPatientAlertDays.Name = "TxPatientAlertDays"
    Me.TxPatientAlertDays.Size = New System.Drawing.Size(62, 20)
    Me.TxPatientAlertDays.TabIndex = 1
    '
    'BtClose
    '
    Me.BtClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtClose.Hint = ""
    Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtClose.Location = New System.Drawing.Point(470, 367)
    Me.BtClose.Name = "BtClose"
    Me.BtClose.Size = New System.Drawing.Size(90, 25)
    Me.BtClose.TabIndex = 2
    Me.BtClose.Text = "&Close"
    Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'LbPatientAlertDays
    '
    Me.LbPatientAlertDays.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.LbPatientAlertDays.AutoSize = True
    Me.LbPatientAlertDays.Location = New System.Drawing.Point(12, 374)
    Me.LbPatientAlertDays.Name = "LbPatientAlertDays"
    Me.LbPatientAlertDays.Size = New System.Drawing.Size(150, 13)
    Me.LbPatientAlertDays.TabIndex = 3
    Me.LbPatientAlertDays.Text = "Non-Payment Pat. Alert Days :"
    '
    'LbHelp
    '
    Me.LbHelp.AutoSize = True
    Me.LbHelp.Location = New System.Drawing.Point(12, 13)
    Me.LbHelp.Name = "LbHelp"
    Me.LbHelp.Size = New System.Drawing.Size(319, 13)
    Me.LbHelp.TabIndex = 4
    Me.LbHelp.Text = "Type in Alert Days. Press Tab, Enter, or Down for the next row."
    '
    'FrClaimAlerts
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.ClientSize = New System.Drawing.Size(572, 404)
    Me.Controls.Add(Me.LbHelp)
    Me.Controls.Add(Me.LbPatientAlertDays)
    Me.Controls.Add(Me.BtClose)
    Me.Controls.Add(Me.TxPatientAlertDays)
    Me.Controls.Add(Me.GridAlerts)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FrClaimAlerts"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Non-Payment Alerts"
    CType(Me.GridAlerts, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.TxPatientAlertDays, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
End Class
