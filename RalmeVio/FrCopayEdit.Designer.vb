<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrCopayEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrCopayEdit))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LbPAN = New System.Windows.Forms.Label()
        Me.LbName = New System.Windows.Forms.Label()
        Me.LbDOB = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxAmount = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxDate = New RalmeVio.bsMask.bsDateTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.BsLabel9 = New RalmeVio.BsLabel()
        Me.CmPMType = New RalmeVio.spCmbPayTypes()
        Me.TxCheck = New RalmeVio.bsTextbox()
        Me.BsLabel11 = New RalmeVio.BsLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LbProvider = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(234, 241)
        Me.BtCancel.TabIndex = 92
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(139, 241)
        Me.BtSave.TabIndex = 91
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label2.Location = New System.Drawing.Point(5, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "PAN"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbPAN
        '
        Me.LbPAN.Location = New System.Drawing.Point(50, 0)
        Me.LbPAN.Name = "LbPAN"
        Me.LbPAN.Size = New System.Drawing.Size(225, 20)
        Me.LbPAN.TabIndex = 0
        Me.LbPAN.Text = "-"
        Me.LbPAN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbName
        '
        Me.LbName.Location = New System.Drawing.Point(50, 20)
        Me.LbName.Name = "LbName"
        Me.LbName.Size = New System.Drawing.Size(225, 20)
        Me.LbName.TabIndex = 0
        Me.LbName.Text = "-"
        Me.LbName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbDOB
        '
        Me.LbDOB.Location = New System.Drawing.Point(50, 40)
        Me.LbDOB.Name = "LbDOB"
        Me.LbDOB.Size = New System.Drawing.Size(150, 20)
        Me.LbDOB.TabIndex = 0
        Me.LbDOB.Text = "-"
        Me.LbDOB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label7.Location = New System.Drawing.Point(5, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Name"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label8.Location = New System.Drawing.Point(5, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 20)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "DOB"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxAmount
        '
        Me.TxAmount.ExcludeMaskFromValue = False
        Me.TxAmount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TxAmount.InputMask = "######0.00"
        Me.TxAmount.Location = New System.Drawing.Point(84, 133)
        Me.TxAmount.Name = "TxAmount"
        Me.TxAmount.Size = New System.Drawing.Size(70, 20)
        Me.TxAmount.TabIndex = 2
        Me.TxAmount.Text = "      0.00"
        Me.TxAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmount.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxDate
        '
        Me.TxDate.ExcludeMaskFromValue = False
        Me.TxDate.IsGreenEmptyAlways = False
        Me.TxDate.IsMandatory = False
        Me.TxDate.Location = New System.Drawing.Point(84, 103)
        Me.TxDate.MaxLength = 30
        Me.TxDate.Name = "TxDate"
        Me.TxDate.Size = New System.Drawing.Size(70, 20)
        Me.TxDate.TabIndex = 1
        Me.TxDate.Text = "01/28/2004"
        Me.TxDate.Value = New Date(2004, 1, 28, 16, 43, 38, 703)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(19, 133)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Amount:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(19, 103)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Date:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(4, 88)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(320, 147)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'BsLabel9
        '
        Me.BsLabel9.Location = New System.Drawing.Point(19, 163)
        Me.BsLabel9.Name = "BsLabel9"
        Me.BsLabel9.Size = New System.Drawing.Size(60, 20)
        Me.BsLabel9.TabIndex = 0
        Me.BsLabel9.Text = "Pay Type:"
        Me.BsLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.CmPMType.Location = New System.Drawing.Point(84, 163)
        Me.CmPMType.Name = "CmPMType"
        Me.CmPMType.Size = New System.Drawing.Size(140, 21)
        Me.CmPMType.TabIndex = 3
        '
        'TxCheck
        '
        Me.TxCheck.IsGreenEmptyAlways = False
        Me.TxCheck.IsMandatory = False
        Me.TxCheck.Location = New System.Drawing.Point(84, 193)
        Me.TxCheck.MaxLength = 20
        Me.TxCheck.Name = "TxCheck"
        Me.TxCheck.Size = New System.Drawing.Size(140, 20)
        Me.TxCheck.TabIndex = 4
        '
        'BsLabel11
        '
        Me.BsLabel11.Location = New System.Drawing.Point(19, 193)
        Me.BsLabel11.Name = "BsLabel11"
        Me.BsLabel11.Size = New System.Drawing.Size(50, 20)
        Me.BsLabel11.TabIndex = 0
        Me.BsLabel11.Text = "Check#"
        Me.BsLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label4.Location = New System.Drawing.Point(5, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 20)
        Me.Label4.TabIndex = 93
        Me.Label4.Text = "Provider"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbProvider
        '
        Me.LbProvider.Location = New System.Drawing.Point(75, 60)
        Me.LbProvider.Name = "LbProvider"
        Me.LbProvider.Size = New System.Drawing.Size(150, 20)
        Me.LbProvider.TabIndex = 94
        Me.LbProvider.Text = "-"
        Me.LbProvider.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrCopayEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(329, 269)
        Me.Controls.Add(Me.LbProvider)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BsLabel9)
        Me.Controls.Add(Me.CmPMType)
        Me.Controls.Add(Me.TxCheck)
        Me.Controls.Add(Me.BsLabel11)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LbDOB)
        Me.Controls.Add(Me.LbName)
        Me.Controls.Add(Me.LbPAN)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxDate)
        Me.Controls.Add(Me.TxAmount)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrCopayEdit"
        Me.Controls.SetChildIndex(Me.SpBox1, 0)
        Me.Controls.SetChildIndex(Me.TxAmount, 0)
        Me.Controls.SetChildIndex(Me.TxDate, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.LbPAN, 0)
        Me.Controls.SetChildIndex(Me.LbName, 0)
        Me.Controls.SetChildIndex(Me.LbDOB, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.BsLabel11, 0)
        Me.Controls.SetChildIndex(Me.TxCheck, 0)
        Me.Controls.SetChildIndex(Me.CmPMType, 0)
        Me.Controls.SetChildIndex(Me.BsLabel9, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.LbProvider, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TxAmount As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxDate As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents BsLabel9 As RalmeVio.BsLabel
    Friend WithEvents CmPMType As RalmeVio.spCmbPayTypes
    Friend WithEvents TxCheck As RalmeVio.bsTextbox
    Friend WithEvents BsLabel11 As RalmeVio.BsLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LbPAN As System.Windows.Forms.Label
    Friend WithEvents LbName As System.Windows.Forms.Label
    Friend WithEvents LbDOB As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LbProvider As System.Windows.Forms.Label
End Class
