<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrInventoryItemEdit
    Inherits RalmeVio.bsFormEdit

    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents BsLabel3 As RalmeVio.BsLabel
    Friend WithEvents TxName As RalmeVio.bsTextbox
    Friend WithEvents TxPrice As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents CmInventoryCategory As RalmeVio.spCmbInventoryCategory
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CmInventoryCategory = New RalmeVio.spCmbInventoryCategory()
        Me.TxPrice = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxName = New RalmeVio.bsTextbox()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(273, 129)
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(178, 129)
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.CmInventoryCategory)
        Me.GroupBox1.Controls.Add(Me.TxPrice)
        Me.GroupBox1.Controls.Add(Me.TxName)
        Me.GroupBox1.Controls.Add(Me.BsLabel3)
        Me.GroupBox1.Controls.Add(Me.BsLabel2)
        Me.GroupBox1.Controls.Add(Me.BsLabel1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(344, 111)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        '
        'CmInventoryCategory
        '
        Me.CmInventoryCategory.AllowAddItem = True
        Me.CmInventoryCategory.AllowAllProviders = False
        Me.CmInventoryCategory.AllowDrop = True
        Me.CmInventoryCategory.AllowEditItem = False
        Me.CmInventoryCategory.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInventoryCategory.FormattingEnabled = True
        Me.CmInventoryCategory.IntegralHeight = False
        Me.CmInventoryCategory.IsGreenEmptyAlways = False
        Me.CmInventoryCategory.IsMandatory = False
        Me.CmInventoryCategory.Location = New System.Drawing.Point(72, 77)
        Me.CmInventoryCategory.Name = "CmInventoryCategory"
        Me.CmInventoryCategory.Size = New System.Drawing.Size(123, 21)
        Me.CmInventoryCategory.TabIndex = 5
        '
        'TxPrice
        '
        Me.TxPrice.ExcludeMaskFromValue = False
        Me.TxPrice.InputMask = "###0.00"
        Me.TxPrice.Location = New System.Drawing.Point(72, 45)
        Me.TxPrice.Name = "TxPrice"
        Me.TxPrice.Size = New System.Drawing.Size(89, 20)
        Me.TxPrice.TabIndex = 4
        Me.TxPrice.Text = "   0.00"
        Me.TxPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxPrice.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxName
        '
        Me.TxName.IsGreenEmptyAlways = False
        Me.TxName.IsMandatory = False
        Me.TxName.Location = New System.Drawing.Point(72, 13)
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(233, 20)
        Me.TxName.TabIndex = 3
        '
        'BsLabel3
        '
        Me.BsLabel3.AutoSize = True
        Me.BsLabel3.Location = New System.Drawing.Point(11, 80)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(55, 13)
        Me.BsLabel3.TabIndex = 2
        Me.BsLabel3.Text = "Category :"
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(29, 48)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(37, 13)
        Me.BsLabel2.TabIndex = 1
        Me.BsLabel2.Text = "Price :"
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(22, 16)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(44, 13)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "Name : "
        '
        'FrInventoryItemEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(368, 157)
        Me.Controls.Add(Me.GroupBox1)
        Me.MinimizeBox = False
        Me.Name = "FrInventoryItemEdit"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
