Partial Class FrCheckEdit
    Inherits bsFormRf

    Friend WithEvents LblName As BsLabel
    Friend WithEvents LblDate As BsLabel
    Friend WithEvents LblType As BsLabel
    Friend WithEvents LblAmount As BsLabel
    Friend WithEvents LblBalance As BsLabel
    Friend WithEvents LbBalanceValue As BsLabel
    Friend WithEvents TxName As bsTextbox
    Friend WithEvents TxDate As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents CmPMType As RalmeVio.spCmbPayTypes
    Friend WithEvents TxAmount As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents BtSave As bsBtOk
    Friend WithEvents btCancel As bsBtCancel
    Friend WithEvents BsGroupBox1 As BsGroupBox

    Private Sub InitializeComponent()
        Me.BsGroupBox1 = New BsGroupBox
        Me.btCancel = New bsBtCancel
        Me.BtSave = New bsBtOk
        Me.TxName = New bsTextbox
        Me.TxDate = New RalmeVio.bsMask.bsDateTextBox
        Me.CmPMType = New RalmeVio.spCmbPayTypes
        Me.TxAmount = New RalmeVio.bsMask.bsDecimalTextBox
        Me.LblName = New BsLabel
        Me.LblDate = New BsLabel
        Me.LblType = New BsLabel
        Me.LblAmount = New BsLabel
        Me.LblBalance = New BsLabel
        Me.LbBalanceValue = New BsLabel
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.btCancel)
        Me.BsGroupBox1.Controls.Add(Me.BtSave)
        Me.BsGroupBox1.Controls.Add(Me.TxName)
        Me.BsGroupBox1.Controls.Add(Me.TxDate)
        Me.BsGroupBox1.Controls.Add(Me.CmPMType)
        Me.BsGroupBox1.Controls.Add(Me.TxAmount)
        Me.BsGroupBox1.Controls.Add(Me.LblName)
        Me.BsGroupBox1.Controls.Add(Me.LblDate)
        Me.BsGroupBox1.Controls.Add(Me.LblType)
        Me.BsGroupBox1.Controls.Add(Me.LblAmount)
        Me.BsGroupBox1.Controls.Add(Me.LblBalance)
        Me.BsGroupBox1.Controls.Add(Me.LbBalanceValue)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(310, 200)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        '
        'LblName
        '
        Me.LblName.AutoSize = True
        Me.LblName.Location = New System.Drawing.Point(7, 24)
        Me.LblName.Name = "LblName"
        Me.LblName.Text = "Check #"
        '
        'TxName
        '
        Me.TxName.IsMandatory = True
        Me.TxName.Location = New System.Drawing.Point(84, 22)
        Me.TxName.MaxLength = 20
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(150, 20)
        Me.TxName.TabIndex = 1
        '
        'LblDate
        '
        Me.LblDate.AutoSize = True
        Me.LblDate.Location = New System.Drawing.Point(7, 53)
        Me.LblDate.Name = "LblDate"
        Me.LblDate.Text = "Date"
        '
        'TxDate
        '
        Me.TxDate.ExcludeMaskFromValue = False
        Me.TxDate.Location = New System.Drawing.Point(84, 51)
        Me.TxDate.Name = "TxDate"
        Me.TxDate.Size = New System.Drawing.Size(70, 20)
        Me.TxDate.TabIndex = 2
        '
        'LblType
        '
        Me.LblType.AutoSize = True
        Me.LblType.Location = New System.Drawing.Point(7, 82)
        Me.LblType.Name = "LblType"
        Me.LblType.Text = "Type"
        '
        'CmPMType
        '
        Me.CmPMType.Location = New System.Drawing.Point(84, 80)
        Me.CmPMType.Name = "CmPMType"
        Me.CmPMType.Size = New System.Drawing.Size(150, 21)
        Me.CmPMType.TabIndex = 3
        '
        'LblAmount
        '
        Me.LblAmount.AutoSize = True
        Me.LblAmount.Location = New System.Drawing.Point(7, 111)
        Me.LblAmount.Name = "LblAmount"
        Me.LblAmount.Text = "Amount"
        '
        'TxAmount
        '
        Me.TxAmount.ExcludeMaskFromValue = False
        Me.TxAmount.InputMask = "######0.00"
        Me.TxAmount.Location = New System.Drawing.Point(84, 109)
        Me.TxAmount.Name = "TxAmount"
        Me.TxAmount.Size = New System.Drawing.Size(70, 20)
        Me.TxAmount.TabIndex = 4
        Me.TxAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblBalance
        '
        Me.LblBalance.AutoSize = True
        Me.LblBalance.Location = New System.Drawing.Point(7, 140)
        Me.LblBalance.Name = "LblBalance"
        Me.LblBalance.Text = "Balance"
        '
        'LbBalanceValue
        '
        Me.LbBalanceValue.AutoSize = True
        Me.LbBalanceValue.Location = New System.Drawing.Point(84, 140)
        Me.LbBalanceValue.Name = "LbBalanceValue"
        Me.LbBalanceValue.Text = "0.00"
        '
        'BtSave
        '
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Location = New System.Drawing.Point(97, 165)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 5
        Me.BtSave.Text = "Save"
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(203, 165)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(90, 25)
        Me.btCancel.TabIndex = 6
        Me.btCancel.Text = "Cancel"
        '
        'FrCheckEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(337, 226)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrCheckEdit"
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
