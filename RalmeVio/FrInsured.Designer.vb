<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrInsured
	Inherits bsFormRf

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing Then
				If Not (components Is Nothing) Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub
	Friend WithEvents BtOk As RalmeVio.bsBtOk
	Friend WithEvents BtCancel As RalmeVio.bsBtClose
	Friend WithEvents BxGrid As RalmeVio.spBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents CmInsurance As RalmeVio.spCmbInsurance
	Friend WithEvents BsLabel1 As RalmeVio.BsLabel
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrInsured))
		Me.BtOk = New RalmeVio.bsBtOk
		Me.BtCancel = New RalmeVio.bsBtClose
		Me.BxGrid = New RalmeVio.spBox
		Me.Label6 = New System.Windows.Forms.Label
		Me.CmInsurance = New RalmeVio.spCmbInsurance
		Me.BsLabel1 = New RalmeVio.BsLabel
		Me.SuspendLayout()
		'
		'BtOk
		'
		Me.BtOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
		Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.None
		Me.BtOk.Hint = ""
		Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BtOk.Location = New System.Drawing.Point(110, 105)
		Me.BtOk.Name = "BtOk"
		Me.BtOk.Size = New System.Drawing.Size(90, 25)
		Me.BtOk.TabIndex = 91
		Me.BtOk.Text = "&OK"
		Me.BtOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'BtCancel
		'
		Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
		Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.BtCancel.Hint = ""
		Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BtCancel.Location = New System.Drawing.Point(205, 105)
		Me.BtCancel.Name = "BtCancel"
		Me.BtCancel.Size = New System.Drawing.Size(90, 25)
		Me.BtCancel.TabIndex = 92
		Me.BtCancel.Text = "&Close"
		Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'BxGrid
		'
		Me.BxGrid.Location = New System.Drawing.Point(5, 10)
		Me.BxGrid.Name = "BxGrid"
		Me.BxGrid.Size = New System.Drawing.Size(290, 90)
		Me.BxGrid.TabIndex = 0
		Me.BxGrid.TabStop = False
		'
		'Label6
		'
		Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
		Me.Label6.ForeColor = System.Drawing.Color.DarkBlue
		Me.Label6.Location = New System.Drawing.Point(15, 5)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(75, 13)
		Me.Label6.TabIndex = 0
		Me.Label6.Text = " Insurance "
		'
		'CmInsurance
		'
		Me.CmInsurance.AllowAddItem = False
		Me.CmInsurance.AllowAllProviders = False
		Me.CmInsurance.AllowDrop = True
		Me.CmInsurance.AllowEditItem = False
		Me.CmInsurance.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.CmInsurance.IntegralHeight = False
		Me.CmInsurance.IsGreenEmptyAlways = False
		Me.CmInsurance.IsMandatory = False
		Me.CmInsurance.Location = New System.Drawing.Point(80, 30)
		Me.CmInsurance.Name = "CmInsurance"
		Me.CmInsurance.Size = New System.Drawing.Size(190, 21)
		Me.CmInsurance.TabIndex = 1
		'
		'BsLabel1
		'
		Me.BsLabel1.Location = New System.Drawing.Point(15, 30)
		Me.BsLabel1.Name = "BsLabel1"
		Me.BsLabel1.Size = New System.Drawing.Size(56, 20)
		Me.BsLabel1.TabIndex = 0
		Me.BsLabel1.Text = "Insurance"
		Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'FrInsured
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6, 13)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.BtCancel
		Me.ClientSize = New System.Drawing.Size(300, 134)
		Me.Controls.Add(Me.CmInsurance)
		Me.Controls.Add(Me.BsLabel1)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.BtCancel)
		Me.Controls.Add(Me.BtOk)
		Me.Controls.Add(Me.BxGrid)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrInsured"
		Me.ResumeLayout(False)

	End Sub

End Class
