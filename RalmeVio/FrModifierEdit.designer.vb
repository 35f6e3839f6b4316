<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrModifierEdit
	Inherits RalmeVio.bsFormEdit

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents BxGrid As RalmeVio.spBox
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrModifierEdit))
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.TxName = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.TxCode = New System.Windows.Forms.TextBox
		Me.BxGrid = New RalmeVio.spBox
		Me.TxUnitAdjPer = New RalmeVio.bsMask.bsDecimalTextBox
		Me.TxUnitAdj = New RalmeVio.bsMask.bsDecimalTextBox
		Me.Label5 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'BtCancel
		'
		Me.BtCancel.Location = New System.Drawing.Point(354, 132)
		Me.BtCancel.TabIndex = 6
		'
		'BtSave
		'
		Me.BtSave.Location = New System.Drawing.Point(259, 132)
		Me.BtSave.TabIndex = 5
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(15, 90)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(85, 20)
		Me.Label4.TabIndex = 0
		Me.Label4.Text = "Adjust Units by:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(15, 65)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(65, 20)
		Me.Label3.TabIndex = 0
		Me.Label3.Text = "+/- Units:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(15, 40)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(70, 20)
		Me.Label2.TabIndex = 0
		Me.Label2.Text = "Description:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TxName
		'
		Me.TxName.Location = New System.Drawing.Point(95, 40)
		Me.TxName.MaxLength = 30
		Me.TxName.Name = "TxName"
		Me.TxName.Size = New System.Drawing.Size(340, 20)
		Me.TxName.TabIndex = 2
		Me.TxName.Text = ""
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(15, 15)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(60, 20)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Code:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'TxCode
		'
		Me.TxCode.Location = New System.Drawing.Point(95, 15)
		Me.TxCode.MaxLength = 30
		Me.TxCode.Name = ""
		Me.TxCode.Size = New System.Drawing.Size(40, 20)
		Me.TxCode.TabIndex = 1
		Me.TxCode.Text = ""
		'
		'BxGrid
		'
		Me.BxGrid.Location = New System.Drawing.Point(5, 5)
		Me.BxGrid.Name = "BxGrid"
		Me.BxGrid.Size = New System.Drawing.Size(440, 120)
		Me.BxGrid.TabIndex = 0
		Me.BxGrid.TabStop = False
		'
		'TxUnitAdjPer
		'
		Me.TxUnitAdjPer.ExcludeMaskFromValue = False
		Me.TxUnitAdjPer.InputMask = "##0"
		Me.TxUnitAdjPer.Location = New System.Drawing.Point(95, 90)
		Me.TxUnitAdjPer.Name = "TxUnitAdjPer"
		Me.TxUnitAdjPer.Size = New System.Drawing.Size(40, 20)
		Me.TxUnitAdjPer.TabIndex = 4
		Me.TxUnitAdjPer.Text = "  0"
		Me.TxUnitAdjPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxUnitAdjPer.Value = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'TxUnitAdj
		'
		Me.TxUnitAdj.ExcludeMaskFromValue = False
		Me.TxUnitAdj.InputMask = "#0"
		Me.TxUnitAdj.Location = New System.Drawing.Point(95, 65)
		Me.TxUnitAdj.Name = "TxUnitAdj"
		Me.TxUnitAdj.Size = New System.Drawing.Size(40, 20)
		Me.TxUnitAdj.TabIndex = 3
		Me.TxUnitAdj.Text = " 0"
		Me.TxUnitAdj.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.TxUnitAdj.Value = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(140, 90)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(15, 20)
		Me.Label5.TabIndex = 0
		Me.Label5.Text = "%"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'FrModifierEdit
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(449, 162)
		Me.Controls.Add(Me.TxUnitAdjPer)
		Me.Controls.Add(Me.TxUnitAdj)
		Me.Controls.Add(Me.TxCode)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.TxName)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.BxGrid)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MinimizeBox = False
		Me.Name = "FrModifierEdit"
		Me.Text = "FrModifierEdit"
		Me.Controls.SetChildIndex(Me.BxGrid, 0)
		Me.Controls.SetChildIndex(Me.Label4, 0)
		Me.Controls.SetChildIndex(Me.Label3, 0)
		Me.Controls.SetChildIndex(Me.Label1, 0)
		Me.Controls.SetChildIndex(Me.Label2, 0)
		Me.Controls.SetChildIndex(Me.TxName, 0)
		Me.Controls.SetChildIndex(Me.Label5, 0)
		Me.Controls.SetChildIndex(Me.TxCode, 0)
		Me.Controls.SetChildIndex(Me.TxUnitAdj, 0)
		Me.Controls.SetChildIndex(Me.TxUnitAdjPer, 0)
		Me.Controls.SetChildIndex(Me.BtCancel, 0)
		Me.Controls.SetChildIndex(Me.BtSave, 0)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
    Friend WithEvents TxCode As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxName As System.Windows.Forms.TextBox
    Friend WithEvents TxUnitAdj As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxUnitAdjPer As RalmeVio.bsMask.bsDecimalTextBox
    Private ChSplitBillingEnabled As CheckBox
    Private LbPairedSplitModifier As Label
    Private CmPairedSplitModifier As spCmbModifier
    Private LbPrimarySplitPercent As Label
    Private TxPrimarySplitPercent As bsMask.bsDecimalTextBox
    Private LbSecondarySplitPercent As Label
    Private TxSecondarySplitPercent As bsMask.bsDecimalTextBox
    Private ChSecondaryProviderRequired As CheckBox
End Class
