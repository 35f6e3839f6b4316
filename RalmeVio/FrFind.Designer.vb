<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrFind
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents ChFindFromTop As RalmeVio.BsCheckBox
    Friend WithEvents BtFind1 As RalmeVio.bsBtFind
    Friend WithEvents BtFind2 As RalmeVio.bsBtFind
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxText1 As RalmeVio.bsTextbox
    Friend WithEvents TxText2 As RalmeVio.bsTextbox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrFind))
        Me.BtClose = New RalmeVio.bsBtClose
        Me.BtFind1 = New RalmeVio.bsBtFind
        Me.SpBox1 = New RalmeVio.spBox
        Me.ChFindFromTop = New RalmeVio.BsCheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxText1 = New RalmeVio.bsTextbox
        Me.BtFind2 = New RalmeVio.bsBtFind
        Me.TxText2 = New RalmeVio.bsTextbox
        Me.Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(265, 75)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(60, 22)
        Me.BtClose.TabIndex = 90
        Me.BtClose.Text = "&Close"
        '
        'BtFind1
        '
        Me.BtFind1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtFind1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtFind1.Hint = ""
        Me.BtFind1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtFind1.Location = New System.Drawing.Point(265, 15)
        Me.BtFind1.Name = "BtFind1"
        Me.BtFind1.Size = New System.Drawing.Size(60, 22)
        Me.BtFind1.TabIndex = 2
        Me.BtFind1.Text = "&Find"
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(330, 105)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'ChFindFromTop
        '
        Me.ChFindFromTop.Location = New System.Drawing.Point(60, 75)
        Me.ChFindFromTop.Name = "ChFindFromTop"
        Me.ChFindFromTop.Size = New System.Drawing.Size(104, 24)
        Me.ChFindFromTop.TabIndex = 5
        Me.ChFindFromTop.Text = "Find from top"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "SSN"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxText1
        '
        Me.TxText1.Location = New System.Drawing.Point(60, 15)
        Me.TxText1.Name = "TxText1"
        Me.TxText1.Size = New System.Drawing.Size(195, 20)
        Me.TxText1.TabIndex = 1
        '
        'BtFind2
        '
        Me.BtFind2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtFind2.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtFind2.Hint = ""
        Me.BtFind2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtFind2.Location = New System.Drawing.Point(265, 45)
        Me.BtFind2.Name = "BtFind2"
        Me.BtFind2.Size = New System.Drawing.Size(60, 22)
        Me.BtFind2.TabIndex = 4
        Me.BtFind2.Text = "&Find"
        '
        'TxText2
        '
        Me.TxText2.Location = New System.Drawing.Point(60, 45)
        Me.TxText2.Name = "TxText2"
        Me.TxText2.Size = New System.Drawing.Size(195, 20)
        Me.TxText2.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 23)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Ins. ID "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrFind
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(339, 116)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxText2)
        Me.Controls.Add(Me.TxText1)
        Me.Controls.Add(Me.BtFind2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ChFindFromTop)
        Me.Controls.Add(Me.BtFind1)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrFind"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "  Find text"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
