<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class bsFormCloseOnly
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

  Public WithEvents BtClose As bsBtClose

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.BtClose = New RalmeVio.bsBtClose()
    Me.SuspendLayout()
    '
    'BsBtClose1
    '
    Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtClose.Hint = ""
    Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtClose.Location = New System.Drawing.Point(415, 231)
    Me.BtClose.Name = "BsBtClose1"
    Me.BtClose.Size = New System.Drawing.Size(90, 25)
    Me.BtClose.TabIndex = 0
    Me.BtClose.Text = "Close"
    Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'bsFormCloseOnly
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(517, 268)
    Me.Controls.Add(Me.BtClose)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.MaximizeBox = False
    Me.Name = "bsFormCloseOnly"
    Me.ResumeLayout(False)

  End Sub
End Class
