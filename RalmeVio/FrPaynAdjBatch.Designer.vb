Partial Class FrPaynAdjBatch
    Inherits RalmeVio.bsFormEdit

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrPaynAdjBatch))
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxAmount = New RalmeVio.bsMask.bsDecimalTextBox
        Me.SpBox1 = New RalmeVio.spBox
        Me.CmTransaction = New RalmeVio.spCmbPayNBillType
        Me.CmPayer = New RalmeVio.spCmbPayNBillType2
        Me.TxAmountDue = New RalmeVio.bsMask.bsDecimalTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxTotalCharge = New RalmeVio.bsMask.bsDecimalTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.LbDate = New RalmeVio.BsLabel
        Me.LbPayee = New RalmeVio.BsLabel
        Me.LbTransaction = New RalmeVio.BsLabel
        Me.LbType = New RalmeVio.BsLabel
        Me.CmType = New RalmeVio.spCmbPayNBillType3
        Me.BsLabel2 = New RalmeVio.BsLabel
        Me.TxCheck = New RalmeVio.bsTextbox
        Me.CmCoPay = New RalmeVio.spCmbCoPay
        Me.BsLabel1 = New RalmeVio.BsLabel
        Me.BtSaveAdj = New RalmeVio.bsBtSaveAdj
        Me.BsLabel3 = New RalmeVio.BsLabel
        Me.CmPMType = New RalmeVio.spCmbPayTypes
        Me.CmFrom = New System.Windows.Forms.ComboBox
        Me.CmTo = New System.Windows.Forms.ComboBox
        Me.BsLabel4 = New RalmeVio.BsLabel
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(376, 193)
        Me.BtCancel.TabIndex = 92
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(281, 193)
        Me.BtSave.TabIndex = 91
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(335, 145)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Amount"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxAmount
        '
        Me.TxAmount.ExcludeMaskFromValue = False
        Me.TxAmount.InputMask = "######0.00"
        Me.TxAmount.Location = New System.Drawing.Point(385, 145)
        Me.TxAmount.Name = "TxAmount"
        Me.TxAmount.Size = New System.Drawing.Size(70, 20)
        Me.TxAmount.TabIndex = 9
        Me.TxAmount.Text = "      0.00"
        Me.TxAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmount.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 10)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(460, 175)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'CmTransaction
        '
        Me.CmTransaction.AllowAddItem = False
        Me.CmTransaction.AllowAllProviders = False
        Me.CmTransaction.AllowDrop = True
        Me.CmTransaction.AllowEditItem = False
        Me.CmTransaction.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmTransaction.DropDownHeight = 300
        Me.CmTransaction.IntegralHeight = False
        Me.CmTransaction.IsGreenEmptyAlways = False
        Me.CmTransaction.IsMandatory = False
        Me.CmTransaction.Location = New System.Drawing.Point(315, 50)
        Me.CmTransaction.Name = "CmTransaction"
        Me.CmTransaction.Size = New System.Drawing.Size(140, 21)
        Me.CmTransaction.TabIndex = 4
        '
        'CmPayer
        '
        Me.CmPayer.AllowAddItem = False
        Me.CmPayer.AllowAllProviders = False
        Me.CmPayer.AllowDrop = True
        Me.CmPayer.AllowEditItem = False
        Me.CmPayer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPayer.IntegralHeight = False
        Me.CmPayer.IsGreenEmptyAlways = False
        Me.CmPayer.IsMandatory = False
        Me.CmPayer.Location = New System.Drawing.Point(80, 50)
        Me.CmPayer.Name = "CmPayer"
        Me.CmPayer.Size = New System.Drawing.Size(140, 21)
        Me.CmPayer.TabIndex = 3
        '
        'TxAmountDue
        '
        Me.TxAmountDue.ExcludeMaskFromValue = False
        Me.TxAmountDue.InputMask = "######0.00"
        Me.TxAmountDue.Location = New System.Drawing.Point(245, 145)
        Me.TxAmountDue.Name = "TxAmountDue"
        Me.TxAmountDue.ReadOnly = True
        Me.TxAmountDue.Size = New System.Drawing.Size(70, 20)
        Me.TxAmountDue.TabIndex = 0
        Me.TxAmountDue.TabStop = False
        Me.TxAmountDue.Text = "      0.00"
        Me.TxAmountDue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmountDue.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(170, 145)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Amount Due"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxTotalCharge
        '
        Me.TxTotalCharge.ExcludeMaskFromValue = False
        Me.TxTotalCharge.InputMask = "######0.00"
        Me.TxTotalCharge.Location = New System.Drawing.Point(80, 145)
        Me.TxTotalCharge.Name = "TxTotalCharge"
        Me.TxTotalCharge.ReadOnly = True
        Me.TxTotalCharge.Size = New System.Drawing.Size(70, 20)
        Me.TxTotalCharge.TabIndex = 0
        Me.TxTotalCharge.TabStop = False
        Me.TxTotalCharge.Text = "      0.00"
        Me.TxTotalCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxTotalCharge.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 145)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Total"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbDate
        '
        Me.LbDate.Location = New System.Drawing.Point(10, 20)
        Me.LbDate.Name = "LbDate"
        Me.LbDate.Size = New System.Drawing.Size(70, 20)
        Me.LbDate.TabIndex = 0
        Me.LbDate.Text = "Dates From:"
        Me.LbDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbPayee
        '
        Me.LbPayee.Location = New System.Drawing.Point(10, 50)
        Me.LbPayee.Name = "LbPayee"
        Me.LbPayee.Size = New System.Drawing.Size(40, 20)
        Me.LbPayee.TabIndex = 0
        Me.LbPayee.Text = "Payer:"
        Me.LbPayee.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbTransaction
        '
        Me.LbTransaction.Location = New System.Drawing.Point(240, 50)
        Me.LbTransaction.Name = "LbTransaction"
        Me.LbTransaction.Size = New System.Drawing.Size(70, 20)
        Me.LbTransaction.TabIndex = 0
        Me.LbTransaction.Text = "Transaction:"
        Me.LbTransaction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbType
        '
        Me.LbType.Location = New System.Drawing.Point(240, 80)
        Me.LbType.Name = "LbType"
        Me.LbType.Size = New System.Drawing.Size(40, 20)
        Me.LbType.TabIndex = 0
        Me.LbType.Text = "Type:"
        Me.LbType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmType
        '
        Me.CmType.AllowAddItem = True
        Me.CmType.AllowAllProviders = False
        Me.CmType.AllowDrop = True
        Me.CmType.AllowEditItem = False
        Me.CmType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmType.IntegralHeight = False
        Me.CmType.IsGreenEmptyAlways = False
        Me.CmType.IsMandatory = False
        Me.CmType.Location = New System.Drawing.Point(315, 80)
        Me.CmType.Name = "CmType"
        Me.CmType.Size = New System.Drawing.Size(140, 21)
        Me.CmType.TabIndex = 6
        '
        'BsLabel2
        '
        Me.BsLabel2.Location = New System.Drawing.Point(240, 110)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(50, 20)
        Me.BsLabel2.TabIndex = 0
        Me.BsLabel2.Text = "Check#"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCheck
        '
        Me.TxCheck.IsGreenEmptyAlways = False
        Me.TxCheck.IsMandatory = False
        Me.TxCheck.Location = New System.Drawing.Point(315, 110)
        Me.TxCheck.MaxLength = 20
        Me.TxCheck.Name = "TxCheck"
        Me.TxCheck.Size = New System.Drawing.Size(140, 20)
        Me.TxCheck.TabIndex = 8
        '
        'CmCoPay
        '
        Me.CmCoPay.AllowAddItem = False
        Me.CmCoPay.AllowAllProviders = False
        Me.CmCoPay.AllowDrop = True
        Me.CmCoPay.AllowEditItem = False
        Me.CmCoPay.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmCoPay.IntegralHeight = False
        Me.CmCoPay.IsGreenEmptyAlways = False
        Me.CmCoPay.IsMandatory = False
        Me.CmCoPay.Location = New System.Drawing.Point(80, 80)
        Me.CmCoPay.Name = "CmCoPay"
        Me.CmCoPay.Size = New System.Drawing.Size(140, 21)
        Me.CmCoPay.TabIndex = 5
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(10, 80)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(50, 20)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "Credit:"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtSaveAdj
        '
        Me.BtSaveAdj.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSaveAdj.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSaveAdj.Hint = ""
        Me.BtSaveAdj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSaveAdj.Location = New System.Drawing.Point(5, 190)
        Me.BtSaveAdj.Name = "BtSaveAdj"
        Me.BtSaveAdj.Size = New System.Drawing.Size(90, 25)
        Me.BtSaveAdj.TabIndex = 93
        Me.BtSaveAdj.Text = "  Save && &Adj"
        Me.BtSaveAdj.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel3
        '
        Me.BsLabel3.Location = New System.Drawing.Point(10, 110)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(60, 20)
        Me.BsLabel3.TabIndex = 0
        Me.BsLabel3.Text = "Pay Type:"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmPMType
        '
        Me.CmPMType.AllowAddItem = False
        Me.CmPMType.AllowAllProviders = False
        Me.CmPMType.AllowDrop = True
        Me.CmPMType.AllowEditItem = False
        Me.CmPMType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPMType.IntegralHeight = False
        Me.CmPMType.IsGreenEmptyAlways = False
        Me.CmPMType.IsMandatory = False
        Me.CmPMType.Location = New System.Drawing.Point(80, 110)
        Me.CmPMType.Name = "CmPMType"
        Me.CmPMType.Size = New System.Drawing.Size(140, 21)
        Me.CmPMType.TabIndex = 7
        '
        'CmFrom
        '
        Me.CmFrom.FormattingEnabled = True
        Me.CmFrom.Location = New System.Drawing.Point(80, 20)
        Me.CmFrom.Name = "CmFrom"
        Me.CmFrom.Size = New System.Drawing.Size(85, 21)
        Me.CmFrom.TabIndex = 1
        '
        'CmTo
        '
        Me.CmTo.FormattingEnabled = True
        Me.CmTo.Location = New System.Drawing.Point(315, 20)
        Me.CmTo.Name = "CmTo"
        Me.CmTo.Size = New System.Drawing.Size(85, 21)
        Me.CmTo.TabIndex = 2
        '
        'BsLabel4
        '
        Me.BsLabel4.Location = New System.Drawing.Point(240, 25)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(40, 20)
        Me.BsLabel4.TabIndex = 0
        Me.BsLabel4.Text = "To:"
        Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrPaynAdjBatch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(471, 221)
        Me.Controls.Add(Me.BsLabel4)
        Me.Controls.Add(Me.CmTo)
        Me.Controls.Add(Me.CmFrom)
        Me.Controls.Add(Me.BsLabel3)
        Me.Controls.Add(Me.CmPMType)
        Me.Controls.Add(Me.BtSaveAdj)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.CmCoPay)
        Me.Controls.Add(Me.TxCheck)
        Me.Controls.Add(Me.BsLabel2)
        Me.Controls.Add(Me.CmType)
        Me.Controls.Add(Me.LbType)
        Me.Controls.Add(Me.LbTransaction)
        Me.Controls.Add(Me.LbPayee)
        Me.Controls.Add(Me.LbDate)
        Me.Controls.Add(Me.TxTotalCharge)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxAmountDue)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmPayer)
        Me.Controls.Add(Me.CmTransaction)
        Me.Controls.Add(Me.TxAmount)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrPaynAdjBatch"
        Me.Text = "Edit New Pays and Bills"
        Me.Controls.SetChildIndex(Me.SpBox1, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.TxAmount, 0)
        Me.Controls.SetChildIndex(Me.CmTransaction, 0)
        Me.Controls.SetChildIndex(Me.CmPayer, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.TxAmountDue, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.TxTotalCharge, 0)
        Me.Controls.SetChildIndex(Me.LbDate, 0)
        Me.Controls.SetChildIndex(Me.LbPayee, 0)
        Me.Controls.SetChildIndex(Me.LbTransaction, 0)
        Me.Controls.SetChildIndex(Me.LbType, 0)
        Me.Controls.SetChildIndex(Me.CmType, 0)
        Me.Controls.SetChildIndex(Me.BsLabel2, 0)
        Me.Controls.SetChildIndex(Me.TxCheck, 0)
        Me.Controls.SetChildIndex(Me.CmCoPay, 0)
        Me.Controls.SetChildIndex(Me.BsLabel1, 0)
        Me.Controls.SetChildIndex(Me.BtSaveAdj, 0)
        Me.Controls.SetChildIndex(Me.CmPMType, 0)
        Me.Controls.SetChildIndex(Me.BsLabel3, 0)
        Me.Controls.SetChildIndex(Me.CmFrom, 0)
        Me.Controls.SetChildIndex(Me.CmTo, 0)
        Me.Controls.SetChildIndex(Me.BsLabel4, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CmFrom As System.Windows.Forms.ComboBox
    Friend WithEvents CmTo As System.Windows.Forms.ComboBox
    Friend WithEvents BsLabel4 As BsLabel
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents CmPMType As RalmeVio.spCmbPayTypes
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents TxAmount As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxAmountDue As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxTotalCharge As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmTransaction As RalmeVio.spCmbPayNBillType
    Friend WithEvents CmPayer As RalmeVio.spCmbPayNBillType2
    Friend WithEvents LbDate As RalmeVio.BsLabel
    Friend WithEvents LbPayee As RalmeVio.BsLabel
    Friend WithEvents LbTransaction As RalmeVio.BsLabel
    Friend WithEvents LbType As RalmeVio.BsLabel
    Friend WithEvents CmType As RalmeVio.spCmbPayNBillType3
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents TxCheck As RalmeVio.bsTextbox
    Friend WithEvents CmCoPay As RalmeVio.spCmbCoPay
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents BtSaveAdj As RalmeVio.bsBtSaveAdj
End Class
