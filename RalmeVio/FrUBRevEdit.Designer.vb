<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrUBRevEdit
    Inherits bsFormRf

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrUBRevEdit))
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxCode = New RalmeVio.bsTextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxName = New RalmeVio.bsTextbox()
        Me.TxScut = New RalmeVio.bsTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ChDays = New RalmeVio.BsCheckBox()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(300, 107)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 92
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(205, 107)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 91
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(385, 96)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Code:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCode
        '
        Me.TxCode.IsGreenEmptyAlways = False
        Me.TxCode.IsMandatory = False
        Me.TxCode.Location = New System.Drawing.Point(85, 16)
        Me.TxCode.MaxLength = 16
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(99, 20)
        Me.TxCode.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Description:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxName
        '
        Me.TxName.IsGreenEmptyAlways = False
        Me.TxName.IsMandatory = False
        Me.TxName.Location = New System.Drawing.Point(85, 68)
        Me.TxName.MaxLength = 40
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(295, 20)
        Me.TxName.TabIndex = 3
        '
        'TxScut
        '
        Me.TxScut.IsGreenEmptyAlways = False
        Me.TxScut.IsMandatory = False
        Me.TxScut.Location = New System.Drawing.Point(85, 42)
        Me.TxScut.MaxLength = 16
        Me.TxScut.Name = "TxScut"
        Me.TxScut.Size = New System.Drawing.Size(125, 20)
        Me.TxScut.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 20)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "S-cut:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChDays
        '
        Me.ChDays.AutoSize = True
        Me.ChDays.Location = New System.Drawing.Point(330, 19)
        Me.ChDays.Name = "ChDays"
        Me.ChDays.Size = New System.Drawing.Size(50, 17)
        Me.ChDays.TabIndex = 94
        Me.ChDays.Text = "Days"
        Me.ChDays.UseVisualStyleBackColor = True
        '
        'FrUBRevEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(395, 140)
        Me.Controls.Add(Me.ChDays)
        Me.Controls.Add(Me.TxScut)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxCode)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SpBox1)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrUBRevEdit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents BtSave As bsBtSave
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxCode As bsTextbox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxName As bsTextbox
    Friend WithEvents TxScut As bsTextbox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ChDays As RalmeVio.BsCheckBox
End Class
