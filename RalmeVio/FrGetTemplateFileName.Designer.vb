<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrGetTemplateFileName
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrGetTemplateFileName))
        Me.BtOk = New RalmeVio.bsBtOk()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxPath = New System.Windows.Forms.TextBox()
        Me.BtSelectFolder = New RalmeVio.BtZentevel()
        Me.ChAllFields = New System.Windows.Forms.CheckBox()
        Me.TxFile = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BtOk
        '
        Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk.Location = New System.Drawing.Point(395, 110)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(90, 25)
        Me.BtOk.TabIndex = 90
        Me.BtOk.Text = "&OK"
        Me.BtOk.UseVisualStyleBackColor = True
        '
        'BtCancel
        '
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(490, 110)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 91
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.UseVisualStyleBackColor = True
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(575, 100)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Path:"
        '
        'TxPath
        '
        Me.TxPath.Location = New System.Drawing.Point(110, 20)
        Me.TxPath.Name = "TxPath"
        Me.TxPath.Size = New System.Drawing.Size(440, 20)
        Me.TxPath.TabIndex = 1
        '
        'BtSelectFolder
        '
        Me.BtSelectFolder.Location = New System.Drawing.Point(552, 19)
        Me.BtSelectFolder.Name = "BtSelectFolder"
        Me.BtSelectFolder.Size = New System.Drawing.Size(22, 22)
        Me.BtSelectFolder.TabIndex = 2
        Me.BtSelectFolder.Text = "..."
        '
        'ChAllFields
        '
        Me.ChAllFields.AutoSize = True
        Me.ChAllFields.Location = New System.Drawing.Point(110, 80)
        Me.ChAllFields.Name = "ChAllFields"
        Me.ChAllFields.Size = New System.Drawing.Size(91, 17)
        Me.ChAllFields.TabIndex = 4
        Me.ChAllFields.Text = "&Save all fields"
        Me.ChAllFields.UseVisualStyleBackColor = True
        '
        'TxFile
        '
        Me.TxFile.Location = New System.Drawing.Point(110, 50)
        Me.TxFile.Name = "TxFile"
        Me.TxFile.Size = New System.Drawing.Size(440, 20)
        Me.TxFile.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Name of Template:"
        '
        'FrGetTemplateFileName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(584, 140)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxFile)
        Me.Controls.Add(Me.ChAllFields)
        Me.Controls.Add(Me.BtSelectFolder)
        Me.Controls.Add(Me.TxPath)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SpBox1)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrGetTemplateFileName"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrGetFileName"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtOk As RalmeVio.bsBtOk
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents Label1 As Label
    Friend WithEvents TxPath As TextBox
    Friend WithEvents BtSelectFolder As RalmeVio.BtZentevel
    Friend WithEvents ChAllFields As CheckBox
    Friend WithEvents TxFile As TextBox
    Friend WithEvents Label2 As Label
End Class
