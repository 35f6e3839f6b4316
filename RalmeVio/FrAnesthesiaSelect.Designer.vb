<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrAnesthesiaSelect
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

    Friend WithEvents SpBox As RalmeVio.spBox
    Friend WithEvents BtOk As RalmeVio.bsBtOk
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents ChAnestCalc As CheckBox
   
    Friend WithEvents ChUnitsCalc As CheckBox
    Friend WithEvents ChAnest1500 As CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrAnesthesiaSelect))
        Me.SpBox = New RalmeVio.spBox
        Me.BtOk = New RalmeVio.bsBtOk
        Me.BtCancel = New RalmeVio.bsBtCancel
        Me.ChAnestCalc = New System.Windows.Forms.CheckBox
        Me.ChAnest1500 = New System.Windows.Forms.CheckBox
        Me.ChUnitsCalc = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'SpBox
        '
        Me.SpBox.Location = New System.Drawing.Point(5, 5)
        Me.SpBox.Name = "SpBox"
        Me.SpBox.Size = New System.Drawing.Size(285, 100)
        Me.SpBox.TabIndex = 0
        Me.SpBox.TabStop = False
        '
        'BtOk
        '
        Me.BtOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOk.Hint = ""
        Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk.Location = New System.Drawing.Point(105, 112)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(90, 25)
        Me.BtOk.TabIndex = 101
        Me.BtOk.Text = "&OK"
        Me.BtOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(200, 112)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 102
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChAnestCalc
        '
        Me.ChAnestCalc.Location = New System.Drawing.Point(20, 15)
        Me.ChAnestCalc.Name = "ChAnestCalc"
        Me.ChAnestCalc.Size = New System.Drawing.Size(230, 24)
        Me.ChAnestCalc.TabIndex = 1
        Me.ChAnestCalc.Text = "Calculate &Actual Anesthesia minutes"
        '
        'ChAnest1500
        '
        Me.ChAnest1500.Location = New System.Drawing.Point(20, 45)
        Me.ChAnest1500.Name = "ChAnest1500"
        Me.ChAnest1500.Size = New System.Drawing.Size(250, 24)
        Me.ChAnest1500.TabIndex = 2
        Me.ChAnest1500.Text = "&Minutes only on 1500 form section 24G"
        '
        'ChUnitsCalc
        '
        Me.ChUnitsCalc.Location = New System.Drawing.Point(20, 75)
        Me.ChUnitsCalc.Name = "ChUnitsCalc"
        Me.ChUnitsCalc.Size = New System.Drawing.Size(194, 24)
        Me.ChUnitsCalc.TabIndex = 103
        Me.ChUnitsCalc.Text = "Calculate 1 Unit per 10 minutes"
        '
        'FrAnesthesiaSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(292, 144)
        Me.Controls.Add(Me.ChUnitsCalc)
        Me.Controls.Add(Me.ChAnest1500)
        Me.Controls.Add(Me.ChAnestCalc)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtOk)
        Me.Controls.Add(Me.SpBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrAnesthesiaSelect"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Anesthesia Setup"
        Me.ResumeLayout(False)

    End Sub

End Class
