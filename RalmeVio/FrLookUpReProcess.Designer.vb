<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrLookUpReProcess
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents PcUgol As System.Windows.Forms.PictureBox
    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents BtPrint As RalmeVio.BtPrint

    Friend WithEvents ChRecordTransaction As System.Windows.Forms.CheckBox
    Friend WithEvents BtCheckAll As RalmeVio.BtReProcess
    Friend WithEvents BtSecondary As RalmeVio.bsBtSecondary
    Friend WithEvents BtClaimsOpened As RalmeVio.bsBtClaimsOpened
    Friend WithEvents BtClaimsClosed As RalmeVio.bsBtClaimsClosed
    Friend WithEvents CmInsType As System.Windows.Forms.ComboBox
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrLookUpReProcess))
        Me.PcUgol = New System.Windows.Forms.PictureBox()
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.BtPrint = New RalmeVio.BtPrint()
        Me.ChRecordTransaction = New System.Windows.Forms.CheckBox()
        Me.BtCheckAll = New RalmeVio.BtReProcess()
        Me.BtSecondary = New RalmeVio.bsBtSecondary()
        Me.BtClaimsOpened = New RalmeVio.bsBtClaimsOpened()
        Me.BtClaimsClosed = New RalmeVio.bsBtClaimsClosed()
        Me.CmInsType = New System.Windows.Forms.ComboBox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PcUgol
        '
        Me.PcUgol.Location = New System.Drawing.Point(845, 525)
        Me.PcUgol.Name = "PcUgol"
        Me.PcUgol.Size = New System.Drawing.Size(16, 16)
        Me.PcUgol.TabIndex = 0
        Me.PcUgol.TabStop = False
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(470, 240)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 90
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtPrint
        '
        Me.BtPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrint.Hint = ""
        Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrint.Location = New System.Drawing.Point(5, 240)
        Me.BtPrint.Name = "BtPrint"
        Me.BtPrint.Size = New System.Drawing.Size(90, 25)
        Me.BtPrint.TabIndex = 3
        Me.BtPrint.Text = "&Print"
        Me.BtPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChRecordTransaction
        '
        Me.ChRecordTransaction.Location = New System.Drawing.Point(10, 220)
        Me.ChRecordTransaction.Name = "ChRecordTransaction"
        Me.ChRecordTransaction.Size = New System.Drawing.Size(125, 15)
        Me.ChRecordTransaction.TabIndex = 2
        Me.ChRecordTransaction.Text = "Record Transaction"
        '
        'BtCheckAll
        '
        Me.BtCheckAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtCheckAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCheckAll.Hint = ""
        Me.BtCheckAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCheckAll.Location = New System.Drawing.Point(100, 240)
        Me.BtCheckAll.Name = "BtCheckAll"
        Me.BtCheckAll.Size = New System.Drawing.Size(96, 25)
        Me.BtCheckAll.TabIndex = 4
        Me.BtCheckAll.Text = "Check &All"
        Me.BtCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSecondary
        '
        Me.BtSecondary.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtSecondary.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSecondary.Hint = ""
        Me.BtSecondary.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSecondary.Location = New System.Drawing.Point(200, 240)
        Me.BtSecondary.Name = "BtSecondary"
        Me.BtSecondary.Size = New System.Drawing.Size(95, 25)
        Me.BtSecondary.TabIndex = 5
        Me.BtSecondary.Text = "&Secondary"
        Me.BtSecondary.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtClaimsOpened
        '
        Me.BtClaimsOpened.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtClaimsOpened.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClaimsOpened.Hint = ""
        Me.BtClaimsOpened.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClaimsOpened.Location = New System.Drawing.Point(300, 240)
        Me.BtClaimsOpened.Name = "BtClaimsOpened"
        Me.BtClaimsOpened.Size = New System.Drawing.Size(90, 25)
        Me.BtClaimsOpened.TabIndex = 6
        Me.BtClaimsOpened.Text = "&Opened"
        Me.BtClaimsOpened.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtClaimsClosed
        '
        Me.BtClaimsClosed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtClaimsClosed.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClaimsClosed.Hint = ""
        Me.BtClaimsClosed.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClaimsClosed.Location = New System.Drawing.Point(300, 240)
        Me.BtClaimsClosed.Name = "BtClaimsClosed"
        Me.BtClaimsClosed.Size = New System.Drawing.Size(90, 25)
        Me.BtClaimsClosed.TabIndex = 7
        Me.BtClaimsClosed.Text = "&Closed"
        Me.BtClaimsClosed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmInsType
        '
        Me.CmInsType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmInsType.Location = New System.Drawing.Point(103, 8)
        Me.CmInsType.Name = "CmInsType"
        Me.CmInsType.Size = New System.Drawing.Size(121, 21)
        Me.CmInsType.TabIndex = 91
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(12, 13)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(81, 13)
        Me.BsLabel1.TabIndex = 92
        Me.BsLabel1.Text = "Insurance Type"
        '
        'FrLookUpReProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(567, 268)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.CmInsType)
        Me.Controls.Add(Me.BtClaimsClosed)
        Me.Controls.Add(Me.BtClaimsOpened)
        Me.Controls.Add(Me.BtCheckAll)
        Me.Controls.Add(Me.ChRecordTransaction)
        Me.Controls.Add(Me.BtPrint)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.PcUgol)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(390, 115)
        Me.Name = "FrLookUpReProcess"
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
