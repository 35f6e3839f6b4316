<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRptAdjustments
    Inherits RalmeVio.bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRptAdjustments))
        Me.BtOK = New RalmeVio.bsBtOk()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.LbTo = New RalmeVio.BsLabel()
        Me.LbFrom = New RalmeVio.BsLabel()
        Me.TxTo = New RalmeVio.bsMask.bsDateTextBox()
        Me.TxFrom = New RalmeVio.bsMask.bsDateTextBox()
        Me.CmInsurance = New RalmeVio.spCmbInsurance()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.LbProvider = New RalmeVio.BsLabel()
        Me.CmProvider = New RalmeVio.spCmbProvider3()
        Me.SuspendLayout()
        '
        'BtOK
        '
        Me.BtOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtOK.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOK.Hint = ""
        Me.BtOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOK.Location = New System.Drawing.Point(80, 120)
        Me.BtOK.Name = "BtOK"
        Me.BtOK.Size = New System.Drawing.Size(90, 25)
        Me.BtOK.TabIndex = 91
        Me.BtOK.Text = "&OK"
        Me.BtOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(175, 120)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 92
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(260, 110)
        Me.SpBox1.TabIndex = 11
        Me.SpBox1.TabStop = False
        '
        'LbTo
        '
        Me.LbTo.Location = New System.Drawing.Point(160, 15)
        Me.LbTo.Name = "LbTo"
        Me.LbTo.Size = New System.Drawing.Size(24, 20)
        Me.LbTo.TabIndex = 0
        Me.LbTo.Text = "To"
        Me.LbTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbFrom
        '
        Me.LbFrom.Location = New System.Drawing.Point(25, 15)
        Me.LbFrom.Name = "LbFrom"
        Me.LbFrom.Size = New System.Drawing.Size(35, 20)
        Me.LbFrom.TabIndex = 0
        Me.LbFrom.Text = "From"
        Me.LbFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxTo
        '
        Me.TxTo.ExcludeMaskFromValue = False
        Me.TxTo.IsGreenEmptyAlways = False
        Me.TxTo.IsMandatory = False
        Me.TxTo.Location = New System.Drawing.Point(185, 15)
        Me.TxTo.Name = "TxTo"
        Me.TxTo.Size = New System.Drawing.Size(70, 20)
        Me.TxTo.TabIndex = 2
        Me.TxTo.Text = "07/08/2004"
        Me.TxTo.Value = New Date(2004, 7, 8, 19, 59, 20, 421)
        '
        'TxFrom
        '
        Me.TxFrom.ExcludeMaskFromValue = False
        Me.TxFrom.IsGreenEmptyAlways = False
        Me.TxFrom.IsMandatory = False
        Me.TxFrom.Location = New System.Drawing.Point(85, 15)
        Me.TxFrom.Name = "TxFrom"
        Me.TxFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxFrom.TabIndex = 1
        Me.TxFrom.Text = "07/08/2004"
        Me.TxFrom.Value = New Date(2004, 7, 8, 19, 59, 13, 546)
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
        Me.CmInsurance.Location = New System.Drawing.Point(85, 75)
        Me.CmInsurance.Name = "CmInsurance"
        Me.CmInsurance.Size = New System.Drawing.Size(175, 21)
        Me.CmInsurance.TabIndex = 4
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(25, 75)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(56, 20)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "Insurance"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbProvider
        '
        Me.LbProvider.Location = New System.Drawing.Point(25, 45)
        Me.LbProvider.Name = "LbProvider"
        Me.LbProvider.Size = New System.Drawing.Size(56, 20)
        Me.LbProvider.TabIndex = 0
        Me.LbProvider.Text = "Provider"
        Me.LbProvider.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.CmProvider.Location = New System.Drawing.Point(85, 45)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(175, 21)
        Me.CmProvider.TabIndex = 3
        '
        'FrRptAdjustments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(270, 149)
        Me.Controls.Add(Me.CmInsurance)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.LbProvider)
        Me.Controls.Add(Me.CmProvider)
        Me.Controls.Add(Me.LbTo)
        Me.Controls.Add(Me.LbFrom)
        Me.Controls.Add(Me.TxTo)
        Me.Controls.Add(Me.TxFrom)
        Me.Controls.Add(Me.SpBox1)
        Me.Controls.Add(Me.BtOK)
        Me.Controls.Add(Me.BtCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrRptAdjustments"
        Me.Text = "Adjustments Report Setup"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents BtOK As RalmeVio.bsBtOk
    Public WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents LbTo As RalmeVio.BsLabel
    Friend WithEvents LbFrom As RalmeVio.BsLabel
    Friend WithEvents TxTo As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxFrom As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents CmInsurance As RalmeVio.spCmbInsurance
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents LbProvider As RalmeVio.BsLabel
    Friend WithEvents CmProvider As RalmeVio.spCmbProvider3
End Class
