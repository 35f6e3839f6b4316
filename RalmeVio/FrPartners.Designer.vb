<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrPartners
    Inherits RalmeVio.bsFormEdit

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label2 As BsLabel
    Friend WithEvents Label3 As BsLabel
    Friend WithEvents TxPartFile As bsTextbox
    Friend WithEvents TxPartProg As bsTextbox
    Friend WithEvents BtGetPartProg As BtZentevel
    Friend WithEvents BtGetPartFile As BtZentevel
    Friend WithEvents ChIsPart As System.Windows.Forms.CheckBox
    Friend WithEvents TxPartArg As bsTextbox
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents BtGetLogo As BtZentevel
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents BtDelete As bsBtDelete
    Friend WithEvents SpBox1 As RalmeVio.spBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrPartners))
        Me.Label3 = New RalmeVio.BsLabel()
        Me.Label2 = New RalmeVio.BsLabel()
        Me.TxPartFile = New RalmeVio.bsTextbox()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.TxPartProg = New RalmeVio.bsTextbox()
        Me.BtGetPartProg = New RalmeVio.BtZentevel()
        Me.BtGetPartFile = New RalmeVio.BtZentevel()
        Me.ChIsPart = New System.Windows.Forms.CheckBox()
        Me.TxPartArg = New RalmeVio.bsTextbox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.BtGetLogo = New RalmeVio.BtZentevel()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.BtDelete = New RalmeVio.bsBtDelete()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(466, 401)
        Me.BtCancel.TabIndex = 92
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(371, 401)
        Me.BtSave.TabIndex = 91
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(130, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Export File:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 279)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(130, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "'Note' button command:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxPartFile
        '
        Me.TxPartFile.IsGreenEmptyAlways = False
        Me.TxPartFile.IsMandatory = False
        Me.TxPartFile.Location = New System.Drawing.Point(150, 15)
        Me.TxPartFile.MaxLength = 30
        Me.TxPartFile.Name = "TxPartFile"
        Me.TxPartFile.Size = New System.Drawing.Size(370, 20)
        Me.TxPartFile.TabIndex = 1
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(550, 390)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'TxPartProg
        '
        Me.TxPartProg.IsGreenEmptyAlways = False
        Me.TxPartProg.IsMandatory = False
        Me.TxPartProg.Location = New System.Drawing.Point(150, 279)
        Me.TxPartProg.MaxLength = 30
        Me.TxPartProg.Name = "TxPartProg"
        Me.TxPartProg.Size = New System.Drawing.Size(370, 20)
        Me.TxPartProg.TabIndex = 4
        '
        'BtGetPartProg
        '
        Me.BtGetPartProg.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtGetPartProg.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtGetPartProg.Hint = ""
        Me.BtGetPartProg.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtGetPartProg.Location = New System.Drawing.Point(525, 279)
        Me.BtGetPartProg.Name = "BtGetPartProg"
        Me.BtGetPartProg.Size = New System.Drawing.Size(22, 22)
        Me.BtGetPartProg.TabIndex = 5
        Me.BtGetPartProg.Text = "..."
        Me.BtGetPartProg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtGetPartFile
        '
        Me.BtGetPartFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtGetPartFile.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtGetPartFile.Hint = ""
        Me.BtGetPartFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtGetPartFile.Location = New System.Drawing.Point(525, 15)
        Me.BtGetPartFile.Name = "BtGetPartFile"
        Me.BtGetPartFile.Size = New System.Drawing.Size(22, 22)
        Me.BtGetPartFile.TabIndex = 2
        Me.BtGetPartFile.Text = "..."
        Me.BtGetPartFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChIsPart
        '
        Me.ChIsPart.AutoSize = True
        Me.ChIsPart.Location = New System.Drawing.Point(150, 256)
        Me.ChIsPart.Name = "ChIsPart"
        Me.ChIsPart.Size = New System.Drawing.Size(88, 17)
        Me.ChIsPart.TabIndex = 3
        Me.ChIsPart.Text = "'&Note' button"
        Me.ChIsPart.UseVisualStyleBackColor = True
        '
        'TxPartArg
        '
        Me.TxPartArg.IsGreenEmptyAlways = False
        Me.TxPartArg.IsMandatory = False
        Me.TxPartArg.Location = New System.Drawing.Point(150, 304)
        Me.TxPartArg.MaxLength = 30
        Me.TxPartArg.Name = "TxPartArg"
        Me.TxPartArg.Size = New System.Drawing.Size(370, 20)
        Me.TxPartArg.TabIndex = 6
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(15, 304)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(130, 20)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "Parameters:"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtGetLogo
        '
        Me.BtGetLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtGetLogo.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtGetLogo.Hint = ""
        Me.BtGetLogo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtGetLogo.Location = New System.Drawing.Point(336, 196)
        Me.BtGetLogo.Name = "BtGetLogo"
        Me.BtGetLogo.Size = New System.Drawing.Size(90, 25)
        Me.BtGetLogo.TabIndex = 95
        Me.BtGetLogo.Text = "Upload"
        Me.BtGetLogo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel2
        '
        Me.BsLabel2.Location = New System.Drawing.Point(15, 41)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(130, 20)
        Me.BsLabel2.TabIndex = 93
        Me.BsLabel2.Text = "Upload Logo:"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(150, 41)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(180, 180)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 96
        Me.PictureBox1.TabStop = False
        '
        'BtDelete
        '
        Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDelete.Hint = ""
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(430, 196)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(90, 25)
        Me.BtDelete.TabIndex = 97
        Me.BtDelete.Text = "Delete"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrPartners
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(561, 429)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.BtGetLogo)
        Me.Controls.Add(Me.BsLabel2)
        Me.Controls.Add(Me.TxPartArg)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.ChIsPart)
        Me.Controls.Add(Me.BtGetPartFile)
        Me.Controls.Add(Me.BtGetPartProg)
        Me.Controls.Add(Me.TxPartProg)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxPartFile)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrPartners"
        Me.Controls.SetChildIndex(Me.SpBox1, 0)
        Me.Controls.SetChildIndex(Me.TxPartFile, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.TxPartProg, 0)
        Me.Controls.SetChildIndex(Me.BtGetPartProg, 0)
        Me.Controls.SetChildIndex(Me.BtGetPartFile, 0)
        Me.Controls.SetChildIndex(Me.ChIsPart, 0)
        Me.Controls.SetChildIndex(Me.BsLabel1, 0)
        Me.Controls.SetChildIndex(Me.TxPartArg, 0)
        Me.Controls.SetChildIndex(Me.BsLabel2, 0)
        Me.Controls.SetChildIndex(Me.BtGetLogo, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.BtDelete, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
