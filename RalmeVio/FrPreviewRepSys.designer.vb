Partial Class FrPreviewRepSys
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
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
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrPreviewRepSys))
        Me.PreviewControl = New System.Windows.Forms.PrintPreviewControl()
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.BtPrint = New RalmeVio.BtPrint()
        Me.PcUgol = New System.Windows.Forms.PictureBox()
        Me.TbPreview = New RalmeVio.RepSysTbPreview()
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PreviewControl
        '
        Me.PreviewControl.AutoZoom = False
        Me.PreviewControl.Location = New System.Drawing.Point(5, 5)
        Me.PreviewControl.Name = "PreviewControl"
        Me.PreviewControl.Size = New System.Drawing.Size(695, 400)
        Me.PreviewControl.TabIndex = 0
        Me.PreviewControl.TabStop = False
        '
        'BtClose
        '
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(610, 415)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 90
        Me.BtClose.Text = "&Close"
        '
        'BtPrint
        '
        Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrint.Location = New System.Drawing.Point(515, 415)
        Me.BtPrint.Name = "BtPrint"
        Me.BtPrint.Size = New System.Drawing.Size(90, 25)
        Me.BtPrint.TabIndex = 89
        Me.BtPrint.Text = "&Print"
        '
        'PcUgol
        '
        Me.PcUgol.Location = New System.Drawing.Point(605, 395)
        Me.PcUgol.Name = "PcUgol"
        Me.PcUgol.Size = New System.Drawing.Size(100, 50)
        Me.PcUgol.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PcUgol.TabIndex = 10
        Me.PcUgol.TabStop = False
        '
        'TbPreview
        '
        Me.TbPreview.Location = New System.Drawing.Point(5, 410)
        Me.TbPreview.Name = "TbPreview"
        Me.TbPreview.Size = New System.Drawing.Size(440, 30)
        Me.TbPreview.TabIndex = 47
        '
        'FrPreviewRepSys
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(704, 446)
        Me.Controls.Add(Me.PreviewControl)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.BtPrint)
        Me.Controls.Add(Me.TbPreview)
        Me.Controls.Add(Me.PcUgol)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrPreviewRepSys"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents PreviewControl As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents BtPrint As RalmeVio.BtPrint
    Friend WithEvents TbPreview As RalmeVio.RepSysTbPreview
    Friend WithEvents PcUgol As System.Windows.Forms.PictureBox

End Class
