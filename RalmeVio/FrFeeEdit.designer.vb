Partial Class FrFeeEdit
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


    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrFeeEdit))
        Me.Label4 = New RalmeVio.BsLabel()
        Me.Label3 = New RalmeVio.BsLabel()
        Me.Label2 = New RalmeVio.BsLabel()
        Me.TxRate1 = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxName = New RalmeVio.bsTextbox()
        Me.CmProvider = New RalmeVio.spCmbProvider3()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.CmInsurance = New RalmeVio.spCmbInsurance2()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.SpBox2 = New RalmeVio.spBox()
        Me.TxRate2 = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxRate4 = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxRate3 = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxRate5 = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.LbRate1 = New RalmeVio.BsLabel()
        Me.LbRate2 = New RalmeVio.BsLabel()
        Me.LbRate4 = New RalmeVio.BsLabel()
        Me.LbRate3 = New RalmeVio.BsLabel()
        Me.LbRate5 = New RalmeVio.BsLabel()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(199, 187)
        Me.BtCancel.TabIndex = 23
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(104, 187)
        Me.BtSave.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label4.Location = New System.Drawing.Point(110, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 15)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Rates"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Provider:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(15, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 20)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Description:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxRate1
        '
        Me.TxRate1.ExcludeMaskFromValue = False
        Me.TxRate1.InputMask = "#####0.00"
        Me.TxRate1.Location = New System.Drawing.Point(15, 150)
        Me.TxRate1.Name = "TxRate1"
        Me.TxRate1.Size = New System.Drawing.Size(65, 20)
        Me.TxRate1.TabIndex = 12
        Me.TxRate1.Text = "  0.00"
        Me.TxRate1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxRate1.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxName
        '
        Me.TxName.IsGreenEmptyAlways = False
        Me.TxName.IsMandatory = False
        Me.TxName.Location = New System.Drawing.Point(85, 40)
        Me.TxName.MaxLength = 30
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(190, 20)
        Me.TxName.TabIndex = 6
        '
        'CmProvider
        '
        Me.CmProvider.AllowAddItem = False
        Me.CmProvider.AllowAllProviders = False
        Me.CmProvider.AllowDrop = True
        Me.CmProvider.AllowEditItem = False
        Me.CmProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProvider.IntegralHeight = False
        Me.CmProvider.IsGreenEmptyAlways = False
        Me.CmProvider.IsMandatory = False
        Me.CmProvider.Location = New System.Drawing.Point(85, 15)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(120, 21)
        Me.CmProvider.TabIndex = 4
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(285, 90)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'CmInsurance
        '
        Me.CmInsurance.AllowAddItem = False
        Me.CmInsurance.AllowAllProviders = False
        Me.CmInsurance.AllowDrop = True
        Me.CmInsurance.AllowEditItem = False
        Me.CmInsurance.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmInsurance.IntegralHeight = False
        Me.CmInsurance.IsGreenEmptyAlways = False
        Me.CmInsurance.IsMandatory = False
        Me.CmInsurance.Location = New System.Drawing.Point(85, 65)
        Me.CmInsurance.Name = "CmInsurance"
        Me.CmInsurance.Size = New System.Drawing.Size(120, 21)
        Me.CmInsurance.TabIndex = 8
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(15, 65)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(70, 20)
        Me.BsLabel1.TabIndex = 7
        Me.BsLabel1.Text = "Insurance:"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpBox2
        '
        Me.SpBox2.Location = New System.Drawing.Point(5, 100)
        Me.SpBox2.Name = "SpBox2"
        Me.SpBox2.Size = New System.Drawing.Size(285, 80)
        Me.SpBox2.TabIndex = 9
        Me.SpBox2.TabStop = False
        '
        'TxRate2
        '
        Me.TxRate2.ExcludeMaskFromValue = False
        Me.TxRate2.InputMask = "##0.00"
        Me.TxRate2.Location = New System.Drawing.Point(83, 150)
        Me.TxRate2.Name = "TxRate2"
        Me.TxRate2.Size = New System.Drawing.Size(45, 20)
        Me.TxRate2.TabIndex = 14
        Me.TxRate2.Text = "  0.00"
        Me.TxRate2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxRate2.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxRate4
        '
        Me.TxRate4.ExcludeMaskFromValue = False
        Me.TxRate4.InputMask = "##0.00"
        Me.TxRate4.Location = New System.Drawing.Point(185, 150)
        Me.TxRate4.Name = "TxRate4"
        Me.TxRate4.Size = New System.Drawing.Size(45, 20)
        Me.TxRate4.TabIndex = 18
        Me.TxRate4.Text = "  0.00"
        Me.TxRate4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxRate4.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxRate3
        '
        Me.TxRate3.ExcludeMaskFromValue = False
        Me.TxRate3.InputMask = "##0.00"
        Me.TxRate3.Location = New System.Drawing.Point(134, 150)
        Me.TxRate3.Name = "TxRate3"
        Me.TxRate3.Size = New System.Drawing.Size(45, 20)
        Me.TxRate3.TabIndex = 16
        Me.TxRate3.Text = "  0.00"
        Me.TxRate3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxRate3.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxRate5
        '
        Me.TxRate5.ExcludeMaskFromValue = False
        Me.TxRate5.InputMask = "##0.00"
        Me.TxRate5.Location = New System.Drawing.Point(235, 150)
        Me.TxRate5.Name = "TxRate5"
        Me.TxRate5.Size = New System.Drawing.Size(45, 20)
        Me.TxRate5.TabIndex = 20
        Me.TxRate5.Text = "  0.00"
        Me.TxRate5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxRate5.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'LbRate1
        '
        Me.LbRate1.Location = New System.Drawing.Point(15, 130)
        Me.LbRate1.Name = "LbRate1"
        Me.LbRate1.Size = New System.Drawing.Size(65, 15)
        Me.LbRate1.TabIndex = 11
        Me.LbRate1.Text = "1"
        Me.LbRate1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbRate2
        '
        Me.LbRate2.Location = New System.Drawing.Point(83, 130)
        Me.LbRate2.Name = "LbRate2"
        Me.LbRate2.Size = New System.Drawing.Size(50, 15)
        Me.LbRate2.TabIndex = 13
        Me.LbRate2.Text = "2"
        Me.LbRate2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbRate4
        '
        Me.LbRate4.Location = New System.Drawing.Point(185, 130)
        Me.LbRate4.Name = "LbRate4"
        Me.LbRate4.Size = New System.Drawing.Size(50, 15)
        Me.LbRate4.TabIndex = 17
        Me.LbRate4.Text = "4"
        Me.LbRate4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbRate3
        '
        Me.LbRate3.Location = New System.Drawing.Point(134, 130)
        Me.LbRate3.Name = "LbRate3"
        Me.LbRate3.Size = New System.Drawing.Size(50, 15)
        Me.LbRate3.TabIndex = 15
        Me.LbRate3.Text = "3"
        Me.LbRate3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbRate5
        '
        Me.LbRate5.Location = New System.Drawing.Point(235, 130)
        Me.LbRate5.Name = "LbRate5"
        Me.LbRate5.Size = New System.Drawing.Size(50, 15)
        Me.LbRate5.TabIndex = 19
        Me.LbRate5.Text = "5"
        Me.LbRate5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrFeeEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 215)
        Me.Controls.Add(Me.LbRate5)
        Me.Controls.Add(Me.LbRate4)
        Me.Controls.Add(Me.LbRate3)
        Me.Controls.Add(Me.LbRate2)
        Me.Controls.Add(Me.LbRate1)
        Me.Controls.Add(Me.TxRate5)
        Me.Controls.Add(Me.TxRate4)
        Me.Controls.Add(Me.TxRate3)
        Me.Controls.Add(Me.TxRate2)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.CmInsurance)
        Me.Controls.Add(Me.CmProvider)
        Me.Controls.Add(Me.TxRate1)
        Me.Controls.Add(Me.TxName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.SpBox1)
        Me.Controls.Add(Me.SpBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrFeeEdit"
        Me.Text = "FrFeeEdit"
        Me.Controls.SetChildIndex(Me.SpBox2, 0)
        Me.Controls.SetChildIndex(Me.SpBox1, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.TxName, 0)
        Me.Controls.SetChildIndex(Me.TxRate1, 0)
        Me.Controls.SetChildIndex(Me.CmProvider, 0)
        Me.Controls.SetChildIndex(Me.CmInsurance, 0)
        Me.Controls.SetChildIndex(Me.BsLabel1, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.TxRate2, 0)
        Me.Controls.SetChildIndex(Me.TxRate3, 0)
        Me.Controls.SetChildIndex(Me.TxRate4, 0)
        Me.Controls.SetChildIndex(Me.TxRate5, 0)
        Me.Controls.SetChildIndex(Me.LbRate1, 0)
        Me.Controls.SetChildIndex(Me.LbRate2, 0)
        Me.Controls.SetChildIndex(Me.LbRate3, 0)
        Me.Controls.SetChildIndex(Me.LbRate4, 0)
        Me.Controls.SetChildIndex(Me.LbRate5, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As RalmeVio.BsLabel
    Friend WithEvents Label3 As RalmeVio.BsLabel
    Friend WithEvents Label4 As RalmeVio.BsLabel
    Friend WithEvents TxName As RalmeVio.bsTextbox
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents CmProvider As RalmeVio.spCmbProvider3
    Friend WithEvents CmInsurance As RalmeVio.spCmbInsurance2
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents TxRate1 As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents SpBox2 As RalmeVio.spBox
    Friend WithEvents TxRate2 As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxRate4 As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxRate3 As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxRate5 As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents LbRate1 As RalmeVio.BsLabel
    Friend WithEvents LbRate2 As RalmeVio.BsLabel
    Friend WithEvents LbRate4 As RalmeVio.BsLabel
    Friend WithEvents LbRate3 As RalmeVio.BsLabel
    Friend WithEvents LbRate5 As RalmeVio.BsLabel
End Class
