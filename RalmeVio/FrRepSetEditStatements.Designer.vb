<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRepSetEditStatements
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LbStep3 As System.Windows.Forms.Label
    Friend WithEvents SpBox1 As spBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtSave As bsBtSave
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents TxName As System.Windows.Forms.TextBox
    Friend WithEvents TxLY As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxLX As System.Windows.Forms.NumericUpDown

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrRepSetEditStatements))
        Me.TxName = New System.Windows.Forms.TextBox()
        Me.TxLY = New System.Windows.Forms.NumericUpDown()
        Me.TxLX = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LbStep3 = New System.Windows.Forms.Label()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        CType(Me.TxLY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxLX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxName
        '
        Me.TxName.Location = New System.Drawing.Point(135, 15)
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(300, 20)
        Me.TxName.TabIndex = 1
        Me.TxName.Text = ""
        '
        'TxLY
        '
        Me.TxLY.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.TxLY.Location = New System.Drawing.Point(135, 50)
        Me.TxLY.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxLY.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.TxLY.Name = "TxLY"
        Me.TxLY.Size = New System.Drawing.Size(80, 20)
        Me.TxLY.TabIndex = 2
        Me.TxLY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxLX
        '
        Me.TxLX.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.TxLX.Location = New System.Drawing.Point(135, 75)
        Me.TxLX.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxLX.Minimum = New Decimal(New Integer() {1000, 0, 0, -2147483648})
        Me.TxLX.Name = "TxLX"
        Me.TxLX.Size = New System.Drawing.Size(80, 20)
        Me.TxLX.TabIndex = 3
        Me.TxLX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Horizontal displacement:"
        '
        'LbStep3
        '
        Me.LbStep3.Location = New System.Drawing.Point(15, 50)
        Me.LbStep3.Name = "LbStep3"
        Me.LbStep3.Size = New System.Drawing.Size(115, 16)
        Me.LbStep3.TabIndex = 0
        Me.LbStep3.Text = "Vertical displacement:"
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(440, 95)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Report Name:"
        '
        'BtSave
        '
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(260, 105)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 7
        Me.BtSave.Text = "&Save"
        '
        'BtCancel
        '
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(355, 105)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 8
        Me.BtCancel.Text = "&Cancel"
        '
        'FrRepSetEditStatements
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(449, 135)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxName)
        Me.Controls.Add(Me.TxLY)
        Me.Controls.Add(Me.TxLX)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LbStep3)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrRepSetEditStatements"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrRepSetEditStatements"
        CType(Me.TxLY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxLX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
