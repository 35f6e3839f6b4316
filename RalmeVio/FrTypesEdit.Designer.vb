<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrTypesEdit
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents BtSave As bsBtSave
    Friend WithEvents BxGrid As spBox
    Friend WithEvents TxName As System.Windows.Forms.TextBox
    Friend WithEvents LbName As System.Windows.Forms.Label
    Friend WithEvents LbCode As System.Windows.Forms.Label
    Friend WithEvents TxCode As System.Windows.Forms.TextBox
    Friend WithEvents ChHospDates As BsCheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrTypesEdit))
        Me.BtCancel = New RalmeVio.bsBtCancel
        Me.BtSave = New RalmeVio.bsBtSave
        Me.LbName = New System.Windows.Forms.Label
        Me.TxName = New System.Windows.Forms.TextBox
        Me.LbCode = New System.Windows.Forms.Label
        Me.TxCode = New System.Windows.Forms.TextBox
        Me.BxGrid = New RalmeVio.spBox
        Me.ChHospDates = New RalmeVio.BsCheckBox
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(204, 85)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 91
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(109, 85)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 90
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbName
        '
        Me.LbName.Location = New System.Drawing.Point(10, 40)
        Me.LbName.Name = "LbName"
        Me.LbName.Size = New System.Drawing.Size(45, 20)
        Me.LbName.TabIndex = 0
        Me.LbName.Text = "State:"
        Me.LbName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxName
        '
        Me.TxName.Location = New System.Drawing.Point(60, 40)
        Me.TxName.MaxLength = 30
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(220, 20)
        Me.TxName.TabIndex = 2
        '
        'LbCode
        '
        Me.LbCode.Location = New System.Drawing.Point(10, 15)
        Me.LbCode.Name = "LbCode"
        Me.LbCode.Size = New System.Drawing.Size(45, 20)
        Me.LbCode.TabIndex = 0
        Me.LbCode.Text = "Name:"
        Me.LbCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCode
        '
        Me.TxCode.Location = New System.Drawing.Point(60, 15)
        Me.TxCode.MaxLength = 2
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(35, 20)
        Me.TxCode.TabIndex = 1
        '
        'BxGrid
        '
        Me.BxGrid.Location = New System.Drawing.Point(5, 5)
        Me.BxGrid.Name = "BxGrid"
        Me.BxGrid.Size = New System.Drawing.Size(290, 75)
        Me.BxGrid.TabIndex = 0
        Me.BxGrid.TabStop = False
        '
        'ChHospDates
        '
        Me.ChHospDates.AutoSize = True
        Me.ChHospDates.Location = New System.Drawing.Point(114, 17)
        Me.ChHospDates.Name = "ChHospDates"
        Me.ChHospDates.Size = New System.Drawing.Size(164, 17)
        Me.ChHospDates.TabIndex = 92
        Me.ChHospDates.Text = "Hospitalized dates mandatory"
        Me.ChHospDates.UseVisualStyleBackColor = True
        '
        'FrTypesEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(299, 115)
        Me.Controls.Add(Me.ChHospDates)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.TxCode)
        Me.Controls.Add(Me.LbCode)
        Me.Controls.Add(Me.LbName)
        Me.Controls.Add(Me.TxName)
        Me.Controls.Add(Me.BxGrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrTypesEdit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
