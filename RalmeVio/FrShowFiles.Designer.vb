<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrGetNewFileName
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrGetNewFileName))
        Me.BtSave = New RalmeVio.bsBtOk
        Me.BtCancel = New RalmeVio.bsBtCancel
        Me.SpBox1 = New RalmeVio.spBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxFile = New System.Windows.Forms.TextBox
        Me.BtSelectFolder = New RalmeVio.BtZentevel
        Me.TxType = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.BtPrint = New RalmeVio.BtPrint
        Me.SuspendLayout()
        '
        'BtSave
        '
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(340, 95)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 92
        Me.BtSave.Text = "&Save"
        Me.BtSave.UseVisualStyleBackColor = True
        '
        'BtCancel
        '
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(435, 95)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 93
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.UseVisualStyleBackColor = True
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(520, 85)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "File:"
        '
        'TxFile
        '
        Me.TxFile.Location = New System.Drawing.Point(50, 20)
        Me.TxFile.Name = "TxFile"
        Me.TxFile.Size = New System.Drawing.Size(440, 20)
        Me.TxFile.TabIndex = 1
        '
        'BtSelectFolder
        '
        Me.BtSelectFolder.Location = New System.Drawing.Point(495, 19)
        Me.BtSelectFolder.Name = "BtSelectFolder"
        Me.BtSelectFolder.Size = New System.Drawing.Size(22, 22)
        Me.BtSelectFolder.TabIndex = 2
        Me.BtSelectFolder.Text = "..."
        '
        'TxType
        '
        Me.TxType.Location = New System.Drawing.Point(50, 45)
        Me.TxType.MaxLength = 60
        Me.TxType.Name = "TxType"
        Me.TxType.Size = New System.Drawing.Size(305, 20)
        Me.TxType.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Type:"
        '
        'BtPrint
        '
        Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrint.Location = New System.Drawing.Point(225, 95)
        Me.BtPrint.Name = "BtPrint"
        Me.BtPrint.Size = New System.Drawing.Size(110, 25)
        Me.BtPrint.TabIndex = 91
        Me.BtPrint.Text = "Save && &Print"
        Me.BtPrint.UseVisualStyleBackColor = True
        '
        'FrGetNewFileName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(530, 128)
        Me.Controls.Add(Me.BtPrint)
        Me.Controls.Add(Me.TxType)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtSelectFolder)
        Me.Controls.Add(Me.TxFile)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SpBox1)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrGetNewFileName"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrGetFileName"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtSave As bsBtOk
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents SpBox1 As spBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxFile As System.Windows.Forms.TextBox
    Friend WithEvents BtSelectFolder As BtZentevel
    Friend WithEvents TxType As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtPrint As BtPrint
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrGetDocFile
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrGetDocFile))
        Me.BtCancel = New RalmeVio.bsBtCancel
        Me.SpBox1 = New RalmeVio.spBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxFile = New System.Windows.Forms.TextBox
        Me.BtSelectFolder = New RalmeVio.BtZentevel
        Me.TxType = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.BtAdd = New RalmeVio.bsBtAdd
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(435, 95)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 93
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.UseVisualStyleBackColor = True
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(520, 85)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "File:"
        '
        'TxFile
        '
        Me.TxFile.Location = New System.Drawing.Point(50, 20)
        Me.TxFile.Name = "TxFile"
        Me.TxFile.Size = New System.Drawing.Size(440, 20)
        Me.TxFile.TabIndex = 1
        '
        'BtSelectFolder
        '
        Me.BtSelectFolder.Location = New System.Drawing.Point(495, 19)
        Me.BtSelectFolder.Name = "BtSelectFolder"
        Me.BtSelectFolder.Size = New System.Drawing.Size(22, 22)
        Me.BtSelectFolder.TabIndex = 2
        Me.BtSelectFolder.Text = "..."
        '
        'TxType
        '
        Me.TxType.Location = New System.Drawing.Point(50, 45)
        Me.TxType.MaxLength = 60
        Me.TxType.Name = "TxType"
        Me.TxType.Size = New System.Drawing.Size(305, 20)
        Me.TxType.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Type:"
        '
        'BtAdd
        '
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(340, 95)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(90, 25)
        Me.BtAdd.TabIndex = 90
        Me.BtAdd.UseVisualStyleBackColor = True
        '
        'FrGetDocFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(530, 128)
        Me.Controls.Add(Me.BtAdd)
        Me.Controls.Add(Me.TxType)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtSelectFolder)
        Me.Controls.Add(Me.TxFile)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SpBox1)
        Me.Controls.Add(Me.BtCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrGetDocFile"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrGetFileName"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents SpBox1 As spBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxFile As System.Windows.Forms.TextBox
    Friend WithEvents BtSelectFolder As BtZentevel
    Friend WithEvents TxType As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtAdd As bsBtAdd
End Class
