Partial Class FrPreview
#Region " Windows Form Designer generated code "
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrPreview))
        Me.BtClose = New bsBtClose()
        Me.BtPrint = New BtPrint
        Me.PcUgol = New System.Windows.Forms.PictureBox()
        Me.TbPreview = New tbPreview()
        Me.PreviewControl = New RalmeVio.PreviewCont()
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(625, 385)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 90
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtPrint
        '
        Me.BtPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrint.Hint = ""
        Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrint.Location = New System.Drawing.Point(530, 385)
        Me.BtPrint.Name = "BtPrint"
        Me.BtPrint.Size = New System.Drawing.Size(90, 25)
        Me.BtPrint.TabIndex = 89
        Me.BtPrint.Text = "&Print"
        Me.BtPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PcUgol
        '
        Me.PcUgol.Location = New System.Drawing.Point(620, 365)
        Me.PcUgol.Name = "PcUgol"
        Me.PcUgol.Size = New System.Drawing.Size(100, 50)
        Me.PcUgol.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PcUgol.TabIndex = 10
        Me.PcUgol.TabStop = False
        '
        'TbPreview
        '
        Me.TbPreview.Location = New System.Drawing.Point(5, 380)
        Me.TbPreview.Name = "TbPreview"
        Me.TbPreview.Size = New System.Drawing.Size(550, 30)
        Me.TbPreview.TabIndex = 47
        '
        'PreviewControl
        '
        Me.PreviewControl.AutoZoom = False
        Me.PreviewControl.Location = New System.Drawing.Point(5, 5)
        Me.PreviewControl.Name = "PreviewControl"
        Me.PreviewControl.Size = New System.Drawing.Size(710, 370)
        Me.PreviewControl.TabIndex = 0
        Me.PreviewControl.TabStop = False
        '
        'FrPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(720, 414)
        Me.Controls.Add(Me.PreviewControl)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.BtPrint)
        Me.Controls.Add(Me.TbPreview)
        Me.Controls.Add(Me.PcUgol)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrPreview"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

    Friend WithEvents PreviewControl As PreviewCont
    Friend WithEvents PcUgol As System.Windows.Forms.PictureBox
    Friend WithEvents BtClose As bsBtClose
    Friend WithEvents BtPrint As BtPrint
    Friend WithEvents TbPreview As tbPreview
End Class
