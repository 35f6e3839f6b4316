<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrDiagCodeEdit
    Inherits bsFormEdit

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

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxSCut As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As RalmeVio.spBox
    Friend WithEvents TxCode As System.Windows.Forms.TextBox
    Friend WithEvents LbInformal2 As System.Windows.Forms.Label
    Friend WithEvents LbInformal1 As System.Windows.Forms.Label
    Friend WithEvents TxName As System.Windows.Forms.TextBox
    Friend WithEvents ChInActive As RalmeVio.BsCheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmDiagnosVolume As spCmbDiagnosVolume

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrDiagCodeEdit))
        Me.LbInformal2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxCode = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New RalmeVio.spBox()
        Me.LbInformal1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxSCut = New System.Windows.Forms.TextBox()
        Me.ChInActive = New RalmeVio.BsCheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmDiagnosVolume = New RalmeVio.spCmbDiagnosVolume()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(264, 143)
        Me.BtCancel.TabIndex = 91
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(169, 143)
        Me.BtSave.TabIndex = 90
        '
        'LbInformal2
        '
        Me.LbInformal2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbInformal2.ForeColor = System.Drawing.Color.Red
        Me.LbInformal2.Location = New System.Drawing.Point(189, 37)
        Me.LbInformal2.Name = "LbInformal2"
        Me.LbInformal2.Size = New System.Drawing.Size(70, 15)
        Me.LbInformal2.TabIndex = 0
        Me.LbInformal2.Text = "Informal"
        Me.LbInformal2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbInformal2.Visible = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Description:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxName
        '
        Me.TxName.Location = New System.Drawing.Point(90, 74)
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(255, 20)
        Me.TxName.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Code:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCode
        '
        Me.TxCode.Location = New System.Drawing.Point(90, 20)
        Me.TxCode.MaxLength = 30
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(45, 20)
        Me.TxCode.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(350, 132)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'LbInformal1
        '
        Me.LbInformal1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbInformal1.ForeColor = System.Drawing.Color.Red
        Me.LbInformal1.Location = New System.Drawing.Point(189, 22)
        Me.LbInformal1.Name = "LbInformal1"
        Me.LbInformal1.Size = New System.Drawing.Size(70, 15)
        Me.LbInformal1.TabIndex = 0
        Me.LbInformal1.Text = "!"
        Me.LbInformal1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbInformal1.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "S-Cut:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxSCut
        '
        Me.TxSCut.Location = New System.Drawing.Point(90, 47)
        Me.TxSCut.MaxLength = 8
        Me.TxSCut.Name = "TxSCut"
        Me.TxSCut.Size = New System.Drawing.Size(75, 20)
        Me.TxSCut.TabIndex = 2
        '
        'ChInActive
        '
        Me.ChInActive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ChInActive.Location = New System.Drawing.Point(279, 20)
        Me.ChInActive.Name = "ChInActive"
        Me.ChInActive.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChInActive.Size = New System.Drawing.Size(66, 20)
        Me.ChInActive.TabIndex = 92
        Me.ChInActive.Text = "Inactive"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(15, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 20)
        Me.Label4.TabIndex = 93
        Me.Label4.Text = "Volume :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmDiagnosVolume
        '
        Me.CmDiagnosVolume.AllowAddItem = False
        Me.CmDiagnosVolume.AllowAllProviders = False
        Me.CmDiagnosVolume.AllowDrop = True
        Me.CmDiagnosVolume.AllowEditItem = False
        Me.CmDiagnosVolume.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmDiagnosVolume.FormattingEnabled = True
        Me.CmDiagnosVolume.IntegralHeight = False
        Me.CmDiagnosVolume.IsGreenEmptyAlways = False
        Me.CmDiagnosVolume.IsMandatory = False
        Me.CmDiagnosVolume.Location = New System.Drawing.Point(90, 101)
        Me.CmDiagnosVolume.Name = "CmDiagnosVolume"
        Me.CmDiagnosVolume.Size = New System.Drawing.Size(143, 21)
        Me.CmDiagnosVolume.TabIndex = 94
        '
        'FrDiagCodeEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(359, 171)
        Me.Controls.Add(Me.CmDiagnosVolume)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ChInActive)
        Me.Controls.Add(Me.TxSCut)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LbInformal1)
        Me.Controls.Add(Me.TxCode)
        Me.Controls.Add(Me.LbInformal2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrDiagCodeEdit"
        Me.Text = "FrDiagnosEdit"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.TxName, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.LbInformal2, 0)
        Me.Controls.SetChildIndex(Me.TxCode, 0)
        Me.Controls.SetChildIndex(Me.LbInformal1, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.TxSCut, 0)
        Me.Controls.SetChildIndex(Me.ChInActive, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.CmDiagnosVolume, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
