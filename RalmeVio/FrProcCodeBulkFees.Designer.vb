<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrProcCodeBulkFees
    Inherits bsFormRf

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
        Me.components = New System.ComponentModel.Container()
        Me.PnHeader = New System.Windows.Forms.Panel()
        Me.LbHeaderTitle = New System.Windows.Forms.Label()
        Me.PnToolbar = New System.Windows.Forms.Panel()
        Me.LabelSCut = New System.Windows.Forms.Label()
        Me.TxApplySCut = New System.Windows.Forms.TextBox()
        Me.LabelAmount = New System.Windows.Forms.Label()
        Me.TxApplyAmount = New System.Windows.Forms.TextBox()
        Me.LabelModifier1 = New System.Windows.Forms.Label()
        Me.CmApplyModifier1 = New System.Windows.Forms.ComboBox()
        Me.LabelModifier2 = New System.Windows.Forms.Label()
        Me.CmApplyModifier2 = New System.Windows.Forms.ComboBox()
        Me.BtApply = New System.Windows.Forms.Button()
        Me.LbSelectedCount = New System.Windows.Forms.Label()
        Me.LabelSearch = New System.Windows.Forms.Label()
        Me.TxSearch = New System.Windows.Forms.TextBox()
        Me.LbHint = New System.Windows.Forms.Label()
        Me.LbSelectionHint = New System.Windows.Forms.Label()
        Me.GridFees = New System.Windows.Forms.DataGridView()
        Me.BtSaveChanges = New System.Windows.Forms.Button()
        Me.BtClearSelectedFee = New System.Windows.Forms.Button()
        Me.BtUndoLastApply = New System.Windows.Forms.Button()
        Me.BtClose = New System.Windows.Forms.Button()
        Me.PnHeader.SuspendLayout()
        Me.PnToolbar.SuspendLayout()
        CType(Me.GridFees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PnHeader
        '
        Me.PnHeader.BackColor = System.Drawing.Color.FromArgb(45, 104, 176)
        Me.PnHeader.Controls.Add(Me.LbHeaderTitle)
        Me.PnHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnHeader.Location = New System.Drawing.Point(0, 0)
        Me.PnHeader.Name = "PnHeader"
        Me.PnHeader.Size = New System.Drawing.Size(934, 44)
        Me.PnHeader.TabIndex = 0
        '
        'LbHeaderTitle
        '
        Me.LbHeaderTitle.AutoSize = True
        Me.LbHeaderTitle.BackColor = System.Drawing.Color.Transparent
        Me.LbHeaderTitle.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbHeaderTitle.ForeColor = System.Drawing.Color.White
        Me.LbHeaderTitle.Location = New System.Drawing.Point(14, 11)
        Me.LbHeaderTitle.Name = "LbHeaderTitle"
        Me.LbHeaderTitle.Size = New System.Drawing.Size(157, 21)
        Me.LbHeaderTitle.TabIndex = 0
        Me.LbHeaderTitle.Text = "Bulk Procedure Fees"
        '
        'PnToolbar
        '
        Me.PnToolbar.BackColor = System.Drawing.Color.FromArgb(233, 242, 253)
        Me.PnToolbar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PnToolbar.Controls.Add(Me.LabelSCut)
        Me.PnToolbar.Controls.Add(Me.TxApplySCut)
        Me.PnToolbar.Controls.Add(Me.LabelAmount)
        Me.PnToolbar.Controls.Add(Me.TxApplyAmount)
        Me.PnToolbar.Controls.Add(Me.LabelModifier1)
        Me.PnToolbar.Controls.Add(Me.CmApplyModifier1)
        Me.PnToolbar.Controls.Add(Me.LabelModifier2)
        Me.PnToolbar.Controls.Add(Me.CmApplyModifier2)
        Me.PnToolbar.Controls.Add(Me.BtApply)
        Me.PnToolbar.Controls.Add(Me.LbSelectedCount)
        Me.PnToolbar.Controls.Add(Me.LabelSearch)
        Me.PnToolbar.Controls.Add(Me.TxSearch)
        Me.PnToolbar.Controls.Add(Me.LbHint)
        Me.PnToolbar.Controls.Add(Me.LbSelectionHint)
        Me.PnToolbar.Location = New System.Drawing.Point(12, 52)
        Me.PnToolbar.Name = "PnToolbar"
        Me.PnToolbar.Size = New System.Drawing.Size(910, 96)
        Me.PnToolbar.TabIndex = 1
        '
        'LabelSCut
        '
        Me.LabelSCut.AutoSize = True
        Me.LabelSCut.Location = New System.Drawing.Point(12, 14)
        Me.LabelSCut.Name = "LabelSCut"
        Me.LabelSCut.Size = New System.Drawing.Size(38, 13)
        Me.LabelSCut.TabIndex = 0
        Me.LabelSCut.Text = "S-Cut:"
        '
        'TxApplySCut
        '
        Me.TxApplySCut.Location = New System.Drawing.Point(56, 11)
        Me.TxApplySCut.MaxLength = 8
        Me.TxApplySCut.Name = "TxApplySCut"
        Me.TxApplySCut.Size = New System.Drawing.Size(66, 20)
        Me.TxApplySCut.TabIndex = 1
        '
        'LabelAmount
        '
        Me.LabelAmount.AutoSize = True
        Me.LabelAmount.Location = New System.Drawing.Point(136, 14)
        Me.LabelAmount.Name = "LabelAmount"
        Me.LabelAmount.Size = New System.Drawing.Size(46, 13)
        Me.LabelAmount.TabIndex = 2
        Me.LabelAmount.Text = "Amount:"
        '
        'TxApplyAmount
        '
        Me.TxApplyAmount.Location = New System.Drawing.Point(188, 11)
        Me.TxApplyAmount.Name = "TxApplyAmount"
        Me.TxApplyAmount.Size = New System.Drawing.Size(86, 20)
        Me.TxApplyAmount.TabIndex = 2
        Me.TxApplyAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelModifier1
        '
        Me.LabelModifier1.AutoSize = True
        Me.LabelModifier1.Location = New System.Drawing.Point(294, 14)
        Me.LabelModifier1.Name = "LabelModifier1"
        Me.LabelModifier1.Size = New System.Drawing.Size(57, 13)
        Me.LabelModifier1.TabIndex = 3
        Me.LabelModifier1.Text = "Modifier 1:"
        '
        'CmApplyModifier1
        '
        Me.CmApplyModifier1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmApplyModifier1.FormattingEnabled = True
        Me.CmApplyModifier1.Location = New System.Drawing.Point(357, 10)
        Me.CmApplyModifier1.Name = "CmApplyModifier1"
        Me.CmApplyModifier1.Size = New System.Drawing.Size(78, 21)
        Me.CmApplyModifier1.TabIndex = 3
        '
        'LabelModifier2
        '
        Me.LabelModifier2.AutoSize = True
        Me.LabelModifier2.Location = New System.Drawing.Point(451, 14)
        Me.LabelModifier2.Name = "LabelModifier2"
        Me.LabelModifier2.Size = New System.Drawing.Size(57, 13)
        Me.LabelModifier2.TabIndex = 4
        Me.LabelModifier2.Text = "Modifier 2:"
        '
        'CmApplyModifier2
        '
        Me.CmApplyModifier2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmApplyModifier2.FormattingEnabled = True
        Me.CmApplyModifier2.Location = New System.Drawing.Point(514, 10)
        Me.CmApplyModifier2.Name = "CmApplyModifier2"
        Me.CmApplyModifier2.Size = New System.Drawing.Size(78, 21)
        Me.CmApplyModifier2.TabIndex = 4
        '
        'BtApply
        '
        Me.BtApply.BackColor = System.Drawing.Color.FromArgb(45, 104, 176)
        Me.BtApply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtApply.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.BtApply.ForeColor = System.Drawing.Color.White
        Me.BtApply.Location = New System.Drawing.Point(610, 8)
        Me.BtApply.Name = "BtApply"
        Me.BtApply.Size = New System.Drawing.Size(86, 27)
        Me.BtApply.TabIndex = 5
        Me.BtApply.Text = "Apply"
        Me.BtApply.UseVisualStyleBackColor = False
        '
        'LbSelectedCount
        '
        Me.LbSelectedCount.AutoSize = True
        Me.LbSelectedCount.ForeColor = System.Drawing.Color.FromArgb(85, 85, 85)
        Me.LbSelectedCount.Location = New System.Drawing.Point(712, 14)
        Me.LbSelectedCount.Name = "LbSelectedCount"
        Me.LbSelectedCount.Size = New System.Drawing.Size(83, 13)
        Me.LbSelectedCount.TabIndex = 6
        Me.LbSelectedCount.Text = "0 rows selected"
        '
        'LabelSearch
        '
        Me.LabelSearch.AutoSize = True
        Me.LabelSearch.Location = New System.Drawing.Point(12, 45)
        Me.LabelSearch.Name = "LabelSearch"
        Me.LabelSearch.Size = New System.Drawing.Size(44, 13)
        Me.LabelSearch.TabIndex = 7
        Me.LabelSearch.Text = "Search:"
        '
        'TxSearch
        '
        Me.TxSearch.Location = New System.Drawing.Point(64, 42)
        Me.TxSearch.Name = "TxSearch"
        Me.TxSearch.Size = New System.Drawing.Size(300, 20)
        Me.TxSearch.TabIndex = 6
        '
        'LbHint
        '
        Me.LbHint.AutoSize = True
        Me.LbHint.ForeColor = System.Drawing.Color.FromArgb(112, 112, 112)
        Me.LbHint.Location = New System.Drawing.Point(12, 72)
        Me.LbHint.Name = "LbHint"
        Me.LbHint.Size = New System.Drawing.Size(298, 13)
        Me.LbHint.TabIndex = 7
        Me.LbHint.Text = "Amount only updates base fees. S-Cut or modifiers create/update matching fee variations."
        '
        'LbSelectionHint
        '
        Me.LbSelectionHint.AutoSize = True
        Me.LbSelectionHint.ForeColor = System.Drawing.Color.FromArgb(112, 112, 112)
        Me.LbSelectionHint.Location = New System.Drawing.Point(620, 72)
        Me.LbSelectionHint.Name = "LbSelectionHint"
        Me.LbSelectionHint.Size = New System.Drawing.Size(252, 13)
        Me.LbSelectionHint.TabIndex = 8
        Me.LbSelectionHint.Text = "Click row to select. Shift-click and Ctrl-click supported."
        '
        'GridFees
        '
        Me.GridFees.AllowUserToAddRows = False
        Me.GridFees.AllowUserToDeleteRows = False
        Me.GridFees.AllowUserToResizeRows = False
        Me.GridFees.BackgroundColor = System.Drawing.Color.White
        Me.GridFees.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridFees.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.GridFees.Location = New System.Drawing.Point(12, 158)
        Me.GridFees.MultiSelect = True
        Me.GridFees.Name = "GridFees"
        Me.GridFees.RowHeadersVisible = False
        Me.GridFees.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridFees.Size = New System.Drawing.Size(910, 435)
        Me.GridFees.TabIndex = 2
        '
        'BtSaveChanges
        '
        Me.BtSaveChanges.BackColor = System.Drawing.Color.FromArgb(45, 104, 176)
        Me.BtSaveChanges.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtSaveChanges.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.BtSaveChanges.ForeColor = System.Drawing.Color.White
        Me.BtSaveChanges.Location = New System.Drawing.Point(12, 603)
        Me.BtSaveChanges.Name = "BtSaveChanges"
        Me.BtSaveChanges.Size = New System.Drawing.Size(120, 30)
        Me.BtSaveChanges.TabIndex = 5
        Me.BtSaveChanges.Text = "Save Changes"
        Me.BtSaveChanges.UseVisualStyleBackColor = False
        '
        'BtClearSelectedFee
        '
        Me.BtClearSelectedFee.Location = New System.Drawing.Point(144, 603)
        Me.BtClearSelectedFee.Name = "BtClearSelectedFee"
        Me.BtClearSelectedFee.Size = New System.Drawing.Size(126, 30)
        Me.BtClearSelectedFee.TabIndex = 6
        Me.BtClearSelectedFee.Text = "Clear Selected Fee"
        '
        'BtUndoLastApply
        '
        Me.BtUndoLastApply.Location = New System.Drawing.Point(282, 603)
        Me.BtUndoLastApply.Name = "BtUndoLastApply"
        Me.BtUndoLastApply.Size = New System.Drawing.Size(118, 30)
        Me.BtUndoLastApply.TabIndex = 7
        Me.BtUndoLastApply.Text = "Undo Last Apply"
        '
        'BtClose
        '
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Location = New System.Drawing.Point(814, 603)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(108, 30)
        Me.BtClose.TabIndex = 8
        Me.BtClose.Text = "Close"
        '
        'FrProcCodeBulkFees
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(934, 646)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.BtUndoLastApply)
        Me.Controls.Add(Me.BtClearSelectedFee)
        Me.Controls.Add(Me.BtSaveChanges)
        Me.Controls.Add(Me.GridFees)
        Me.Controls.Add(Me.PnToolbar)
        Me.Controls.Add(Me.PnHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrProcCodeBulkFees"
        Me.Text = "Bulk Procedure Fees"
        Me.PnHeader.ResumeLayout(False)
        Me.PnHeader.PerformLayout()
        Me.PnToolbar.ResumeLayout(False)
        Me.PnToolbar.PerformLayout()
        CType(Me.GridFees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private PnHeader As System.Windows.Forms.Panel
    Private LbHeaderTitle As System.Windows.Forms.Label
    Private PnToolbar As System.Windows.Forms.Panel
    Private LabelSCut As System.Windows.Forms.Label
    Private WithEvents TxApplySCut As System.Windows.Forms.TextBox
    Private LabelAmount As System.Windows.Forms.Label
    Private WithEvents TxApplyAmount As System.Windows.Forms.TextBox
    Private LabelModifier1 As System.Windows.Forms.Label
    Private WithEvents CmApplyModifier1 As System.Windows.Forms.ComboBox
    Private LabelModifier2 As System.Windows.Forms.Label
    Private WithEvents CmApplyModifier2 As System.Windows.Forms.ComboBox
    Private WithEvents BtApply As System.Windows.Forms.Button
    Private LbSelectedCount As System.Windows.Forms.Label
    Private LabelSearch As System.Windows.Forms.Label
    Private WithEvents TxSearch As System.Windows.Forms.TextBox
    Private LbHint As System.Windows.Forms.Label
    Private LbSelectionHint As System.Windows.Forms.Label
    Private WithEvents GridFees As System.Windows.Forms.DataGridView
    Private WithEvents BtSaveChanges As System.Windows.Forms.Button
    Private WithEvents BtClearSelectedFee As System.Windows.Forms.Button
    Private WithEvents BtUndoLastApply As System.Windows.Forms.Button
    Private WithEvents BtClose As System.Windows.Forms.Button
End Class
