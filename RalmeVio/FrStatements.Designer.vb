<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrStatements
    Inherits bsFormRf

    ' Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents ChInterestRate As BsCheckBox
    Friend WithEvents ChFilingFee As BsCheckBox
    Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BtDelete As bsBtDelete
    Friend WithEvents DataGridTableStyle4 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle5 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle6 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BtElectronicStatements As bsBtClaim
    Friend WithEvents DataGridTableStyle7 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents DataGridTableStyle8 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle9 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle10 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle11 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents CmProvider As spCmbProvider
    Friend WithEvents DataGridTableStyle12 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle13 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle14 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle15 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents TxOutputFolder As RalmeVio.bsTextbox
    Friend WithEvents btBrowse As RalmeVio.BtZentevel
    Friend WithEvents ChRecordTransaction As System.Windows.Forms.CheckBox
    Friend WithEvents BtClaimsClosed As bsBtClaimsClosed
    Friend WithEvents BtClaimsOpened As bsBtClaimsOpened
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents PcUgol As System.Windows.Forms.PictureBox
    Friend WithEvents Grid1 As bsDataGrid
    Friend WithEvents BtClose As bsBtClose
    Friend WithEvents BtPrint As RalmeVio.BtPrint
    Friend WithEvents BtCheckAll As RalmeVio.BtReProcess
    Friend WithEvents BtSetup As bsBtSetup
    Friend WithEvents BtAdd As bsBtAdd

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrStatements))
        Me.PcUgol = New System.Windows.Forms.PictureBox()
        Me.Grid1 = New bsDataGrid()
        Me.DataGridTableStyle15 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle14 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle13 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle12 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle11 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle10 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle9 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle8 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle7 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle6 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle5 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle4 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.BtClose = New bsBtClose()
        Me.BtPrint = New RalmeVio.BtPrint()
        Me.BtCheckAll = New RalmeVio.BtReProcess()
        Me.BtSetup = New bsBtSetup()
        Me.BtAdd = New bsBtAdd()
        Me.BtClaimsClosed = New bsBtClaimsClosed()
        Me.BtClaimsOpened = New bsBtClaimsOpened()
        Me.ChRecordTransaction = New System.Windows.Forms.CheckBox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.ChInterestRate = New RalmeVio.BsCheckBox()
        Me.ChFilingFee = New RalmeVio.BsCheckBox()
        Me.BtDelete = New bsBtDelete()
        Me.BtElectronicStatements = New bsBtClaim()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.CmProvider = New RalmeVio.spCmbProvider()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.TxOutputFolder = New RalmeVio.bsTextbox()
        Me.btBrowse = New RalmeVio.BtZentevel()
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BsGroupBox1.SuspendLayout()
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
        'Grid1
        '
        Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grid1.CaptionVisible = False
        Me.Grid1.DataMember = ""
        Me.Grid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid1.Location = New System.Drawing.Point(3, 16)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.Size = New System.Drawing.Size(787, 391)
        Me.Grid1.TabIndex = 0
        Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle15, Me.DataGridTableStyle14, Me.DataGridTableStyle13, Me.DataGridTableStyle12, Me.DataGridTableStyle11, Me.DataGridTableStyle10, Me.DataGridTableStyle9, Me.DataGridTableStyle8, Me.DataGridTableStyle7, Me.DataGridTableStyle6, Me.DataGridTableStyle5, Me.DataGridTableStyle4, Me.DataGridTableStyle3, Me.DataGridTableStyle2, Me.DataGridTableStyle1})
        Me.Grid1.TopRowIndex = -1
        '
        'DataGridTableStyle15
        '
        Me.DataGridTableStyle15.DataGrid = Me.Grid1
        Me.DataGridTableStyle15.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle15.RowHeadersVisible = False
        '
        'DataGridTableStyle14
        '
        Me.DataGridTableStyle14.DataGrid = Me.Grid1
        Me.DataGridTableStyle14.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle14.RowHeadersVisible = False
        '
        'DataGridTableStyle13
        '
        Me.DataGridTableStyle13.DataGrid = Me.Grid1
        Me.DataGridTableStyle13.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle13.RowHeadersVisible = False
        '
        'DataGridTableStyle12
        '
        Me.DataGridTableStyle12.DataGrid = Me.Grid1
        Me.DataGridTableStyle12.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle12.RowHeadersVisible = False
        '
        'DataGridTableStyle11
        '
        Me.DataGridTableStyle11.DataGrid = Me.Grid1
        Me.DataGridTableStyle11.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle11.RowHeadersVisible = False
        '
        'DataGridTableStyle10
        '
        Me.DataGridTableStyle10.DataGrid = Me.Grid1
        Me.DataGridTableStyle10.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle10.RowHeadersVisible = False
        '
        'DataGridTableStyle9
        '
        Me.DataGridTableStyle9.DataGrid = Me.Grid1
        Me.DataGridTableStyle9.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle9.RowHeadersVisible = False
        '
        'DataGridTableStyle8
        '
        Me.DataGridTableStyle8.DataGrid = Me.Grid1
        Me.DataGridTableStyle8.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle8.RowHeadersVisible = False
        '
        'DataGridTableStyle7
        '
        Me.DataGridTableStyle7.DataGrid = Me.Grid1
        Me.DataGridTableStyle7.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle7.RowHeadersVisible = False
        '
        'DataGridTableStyle6
        '
        Me.DataGridTableStyle6.DataGrid = Me.Grid1
        Me.DataGridTableStyle6.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle6.RowHeadersVisible = False
        '
        'DataGridTableStyle5
        '
        Me.DataGridTableStyle5.DataGrid = Me.Grid1
        Me.DataGridTableStyle5.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle5.RowHeadersVisible = False
        '
        'DataGridTableStyle4
        '
        Me.DataGridTableStyle4.DataGrid = Me.Grid1
        Me.DataGridTableStyle4.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle4.RowHeadersVisible = False
        '
        'DataGridTableStyle3
        '
        Me.DataGridTableStyle3.DataGrid = Me.Grid1
        Me.DataGridTableStyle3.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle3.RowHeadersVisible = False
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.DataGrid = Me.Grid1
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.RowHeadersVisible = False
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.Grid1
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(717, 482)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 14
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtPrint
        '
        Me.BtPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrint.Hint = ""
        Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrint.Location = New System.Drawing.Point(5, 482)
        Me.BtPrint.Name = "BtPrint"
        Me.BtPrint.Size = New System.Drawing.Size(90, 25)
        Me.BtPrint.TabIndex = 8
        Me.BtPrint.Text = "&Print"
        Me.BtPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCheckAll
        '
        Me.BtCheckAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCheckAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCheckAll.Hint = ""
        Me.BtCheckAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCheckAll.Location = New System.Drawing.Point(5, 451)
        Me.BtCheckAll.Name = "BtCheckAll"
        Me.BtCheckAll.Size = New System.Drawing.Size(90, 25)
        Me.BtCheckAll.TabIndex = 2
        Me.BtCheckAll.Text = "Check &All"
        Me.BtCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSetup
        '
        Me.BtSetup.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSetup.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSetup.Hint = ""
        Me.BtSetup.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSetup.Location = New System.Drawing.Point(389, 451)
        Me.BtSetup.Name = "BtSetup"
        Me.BtSetup.Size = New System.Drawing.Size(90, 25)
        Me.BtSetup.TabIndex = 6
        Me.BtSetup.Text = "&Setup"
        Me.BtSetup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtAdd
        '
        Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAdd.Hint = ""
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(101, 451)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(90, 25)
        Me.BtAdd.TabIndex = 3
        Me.BtAdd.Text = "Add"
        Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtClaimsClosed
        '
        Me.BtClaimsClosed.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClaimsClosed.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClaimsClosed.Hint = ""
        Me.BtClaimsClosed.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClaimsClosed.Location = New System.Drawing.Point(293, 451)
        Me.BtClaimsClosed.Name = "BtClaimsClosed"
        Me.BtClaimsClosed.Size = New System.Drawing.Size(90, 25)
        Me.BtClaimsClosed.TabIndex = 5
        Me.BtClaimsClosed.Text = "&Closed"
        Me.BtClaimsClosed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtClaimsOpened
        '
        Me.BtClaimsOpened.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClaimsOpened.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClaimsOpened.Hint = ""
        Me.BtClaimsOpened.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClaimsOpened.Location = New System.Drawing.Point(485, 451)
        Me.BtClaimsOpened.Name = "BtClaimsOpened"
        Me.BtClaimsOpened.Size = New System.Drawing.Size(90, 25)
        Me.BtClaimsOpened.TabIndex = 7
        Me.BtClaimsOpened.Text = "&Opened"
        Me.BtClaimsOpened.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChRecordTransaction
        '
        Me.ChRecordTransaction.AutoSize = True
        Me.ChRecordTransaction.Location = New System.Drawing.Point(10, 428)
        Me.ChRecordTransaction.Name = "ChRecordTransaction"
        Me.ChRecordTransaction.Size = New System.Drawing.Size(120, 17)
        Me.ChRecordTransaction.TabIndex = 1
        Me.ChRecordTransaction.Text = "&Record Transaction"
        Me.ChRecordTransaction.UseVisualStyleBackColor = True
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(492, 488)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(44, 13)
        Me.BsLabel1.TabIndex = 11
        Me.BsLabel1.Text = "Charge:"
        '
        'ChInterestRate
        '
        Me.ChInterestRate.AutoSize = True
        Me.ChInterestRate.Location = New System.Drawing.Point(542, 486)
        Me.ChInterestRate.Name = "ChInterestRate"
        Me.ChInterestRate.Size = New System.Drawing.Size(87, 17)
        Me.ChInterestRate.TabIndex = 12
        Me.ChInterestRate.Text = "Interest Rate"
        Me.ChInterestRate.UseVisualStyleBackColor = True
        '
        'ChFilingFee
        '
        Me.ChFilingFee.AutoSize = True
        Me.ChFilingFee.Location = New System.Drawing.Point(635, 486)
        Me.ChFilingFee.Name = "ChFilingFee"
        Me.ChFilingFee.Size = New System.Drawing.Size(71, 17)
        Me.ChFilingFee.TabIndex = 13
        Me.ChFilingFee.Text = "Filing Fee"
        Me.ChFilingFee.UseVisualStyleBackColor = True
        '
        'BtDelete
        '
        Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDelete.Hint = ""
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(197, 451)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(90, 25)
        Me.BtDelete.TabIndex = 4
        Me.BtDelete.Text = "&Delete"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtElectronicStatements
        '
        Me.BtElectronicStatements.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtElectronicStatements.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtElectronicStatements.Hint = ""
        Me.BtElectronicStatements.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtElectronicStatements.Location = New System.Drawing.Point(101, 482)
        Me.BtElectronicStatements.Name = "BtElectronicStatements"
        Me.BtElectronicStatements.Size = New System.Drawing.Size(90, 25)
        Me.BtElectronicStatements.TabIndex = 9
        Me.BtElectronicStatements.Text = "eStatements"
        Me.BtElectronicStatements.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.Grid1)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(793, 410)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        '
        'CmProvider
        '
        Me.CmProvider.AllowAddItem = False
        Me.CmProvider.AllowAllProviders = True
        Me.CmProvider.AllowDrop = True
        Me.CmProvider.AllowEditItem = False
        Me.CmProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProvider.FormattingEnabled = True
        Me.CmProvider.IntegralHeight = False
        Me.CmProvider.IsGreenEmptyAlways = False
        Me.CmProvider.IsMandatory = False
        Me.CmProvider.Location = New System.Drawing.Point(581, 453)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(186, 21)
        Me.CmProvider.TabIndex = 10
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(197, 488)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(74, 13)
        Me.BsLabel2.TabIndex = 15
        Me.BsLabel2.Text = "Output Folder:"
        '
        'TxOutputFolder
        '
        Me.TxOutputFolder.IsGreenEmptyAlways = False
        Me.TxOutputFolder.IsMandatory = False
        Me.TxOutputFolder.Location = New System.Drawing.Point(277, 485)
        Me.TxOutputFolder.Name = "BsTextbox1"
        Me.TxOutputFolder.Size = New System.Drawing.Size(169, 20)
        Me.TxOutputFolder.TabIndex = 16
        '
        'btBrowse
        '
        Me.btBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btBrowse.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btBrowse.Hint = ""
        Me.btBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btBrowse.Location = New System.Drawing.Point(452, 485)
        Me.btBrowse.Name = "BtZentevel1"
        Me.btBrowse.Size = New System.Drawing.Size(20, 20)
        Me.btBrowse.TabIndex = 17
        Me.btBrowse.Text = "..."
        Me.btBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrStatements
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(819, 519)
        Me.Controls.Add(Me.btBrowse)
        Me.Controls.Add(Me.TxOutputFolder)
        Me.Controls.Add(Me.BsLabel2)
        Me.Controls.Add(Me.CmProvider)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Controls.Add(Me.BtElectronicStatements)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.ChFilingFee)
        Me.Controls.Add(Me.ChInterestRate)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.ChRecordTransaction)
        Me.Controls.Add(Me.BtClaimsOpened)
        Me.Controls.Add(Me.BtClaimsClosed)
        Me.Controls.Add(Me.BtAdd)
        Me.Controls.Add(Me.BtSetup)
        Me.Controls.Add(Me.BtCheckAll)
        Me.Controls.Add(Me.BtPrint)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.PcUgol)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(390, 115)
        Me.Name = "FrStatements"
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BsGroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
