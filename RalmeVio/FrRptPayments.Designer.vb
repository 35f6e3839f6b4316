<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRptPayments
    Inherits RalmeVio.bsFormOkCancel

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

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRptPayments))
        Me.TxFrom = New RalmeVio.bsMask.bsDateTextBox()
        Me.TxTo = New RalmeVio.bsMask.bsDateTextBox()
        Me.LbFrom = New RalmeVio.BsLabel()
        Me.LbTo = New RalmeVio.BsLabel()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.ChIncludeYTD = New RalmeVio.BsCheckBox()
        Me.CmProvider = New RalmeVio.spCmbProvider()
        Me.RbFileDate = New System.Windows.Forms.RadioButton()
        Me.RbDOS = New System.Windows.Forms.RadioButton()
        Me.RbPatGroup = New System.Windows.Forms.RadioButton()
        Me.RbProvider = New System.Windows.Forms.RadioButton()
        Me.CmPatGroup = New RalmeVio.spCmbPatGroup()
        Me.CmFacility = New RalmeVio.spCmbFacility2()
        Me.RbFacility = New RalmeVio.BsRadioButton()
        Me.TxYTD = New RalmeVio.bsMask.bsDateTextBox()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(220, 235)
        Me.BtCancel.TabIndex = 92
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(125, 235)
        Me.BtOK.TabIndex = 91
        '
        'TxFrom
        '
        Me.TxFrom.ExcludeMaskFromValue = False
        Me.TxFrom.IsGreenEmptyAlways = False
        Me.TxFrom.IsMandatory = False
        Me.TxFrom.Location = New System.Drawing.Point(115, 60)
        Me.TxFrom.Name = "TxFrom"
        Me.TxFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxFrom.TabIndex = 3
        Me.TxFrom.Text = "07/08/2004"
        Me.TxFrom.Value = New Date(2004, 7, 8, 19, 59, 13, 546)
        '
        'TxTo
        '
        Me.TxTo.ExcludeMaskFromValue = False
        Me.TxTo.IsGreenEmptyAlways = False
        Me.TxTo.IsMandatory = False
        Me.TxTo.Location = New System.Drawing.Point(220, 60)
        Me.TxTo.Name = "TxTo"
        Me.TxTo.Size = New System.Drawing.Size(70, 20)
        Me.TxTo.TabIndex = 4
        Me.TxTo.Text = "07/08/2004"
        Me.TxTo.Value = New Date(2004, 7, 8, 19, 59, 20, 421)
        '
        'LbFrom
        '
        Me.LbFrom.Location = New System.Drawing.Point(55, 60)
        Me.LbFrom.Name = "LbFrom"
        Me.LbFrom.Size = New System.Drawing.Size(55, 20)
        Me.LbFrom.TabIndex = 0
        Me.LbFrom.Text = "From:"
        Me.LbFrom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbTo
        '
        Me.LbTo.Location = New System.Drawing.Point(195, 60)
        Me.LbTo.Name = "LbTo"
        Me.LbTo.Size = New System.Drawing.Size(24, 20)
        Me.LbTo.TabIndex = 0
        Me.LbTo.Text = "To:"
        Me.LbTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(305, 224)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'ChIncludeYTD
        '
        Me.ChIncludeYTD.Location = New System.Drawing.Point(115, 180)
        Me.ChIncludeYTD.Name = "ChIncludeYTD"
        Me.ChIncludeYTD.Size = New System.Drawing.Size(135, 24)
        Me.ChIncludeYTD.TabIndex = 9
        Me.ChIncludeYTD.Text = "Include Year to Date"
        '
        'CmProvider
        '
        Me.CmProvider.AllowAddItem = False
        Me.CmProvider.AllowAllProviders = True
        Me.CmProvider.AllowDrop = True
        Me.CmProvider.AllowEditItem = False
        Me.CmProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProvider.IntegralHeight = False
        Me.CmProvider.IsGreenEmptyAlways = False
        Me.CmProvider.IsMandatory = False
        Me.CmProvider.Location = New System.Drawing.Point(115, 90)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(175, 21)
        Me.CmProvider.TabIndex = 10
        '
        'RbFileDate
        '
        Me.RbFileDate.AutoCheck = False
        Me.RbFileDate.AutoSize = True
        Me.RbFileDate.Location = New System.Drawing.Point(115, 15)
        Me.RbFileDate.Name = "RbFileDate"
        Me.RbFileDate.Size = New System.Drawing.Size(67, 17)
        Me.RbFileDate.TabIndex = 1
        Me.RbFileDate.TabStop = True
        Me.RbFileDate.Text = "&File Date"
        Me.RbFileDate.UseVisualStyleBackColor = True
        '
        'RbDOS
        '
        Me.RbDOS.AutoCheck = False
        Me.RbDOS.AutoSize = True
        Me.RbDOS.Location = New System.Drawing.Point(115, 35)
        Me.RbDOS.Name = "RbDOS"
        Me.RbDOS.Size = New System.Drawing.Size(99, 17)
        Me.RbDOS.TabIndex = 2
        Me.RbDOS.TabStop = True
        Me.RbDOS.Text = "&Date of Service"
        Me.RbDOS.UseVisualStyleBackColor = True
        '
        'RbPatGroup
        '
        Me.RbPatGroup.AutoCheck = False
        Me.RbPatGroup.AutoSize = True
        Me.RbPatGroup.Location = New System.Drawing.Point(15, 120)
        Me.RbPatGroup.Name = "RbPatGroup"
        Me.RbPatGroup.Size = New System.Drawing.Size(95, 17)
        Me.RbPatGroup.TabIndex = 6
        Me.RbPatGroup.TabStop = True
        Me.RbPatGroup.Text = "&Patient Groups"
        Me.RbPatGroup.UseVisualStyleBackColor = True
        '
        'RbProvider
        '
        Me.RbProvider.AutoCheck = False
        Me.RbProvider.AutoSize = True
        Me.RbProvider.Location = New System.Drawing.Point(15, 90)
        Me.RbProvider.Name = "RbProvider"
        Me.RbProvider.Size = New System.Drawing.Size(69, 17)
        Me.RbProvider.TabIndex = 5
        Me.RbProvider.TabStop = True
        Me.RbProvider.Text = "Providers"
        Me.RbProvider.UseVisualStyleBackColor = True
        '
        'CmPatGroup
        '
        Me.CmPatGroup.AllowAddItem = True
        Me.CmPatGroup.AllowAllProviders = False
        Me.CmPatGroup.AllowDrop = True
        Me.CmPatGroup.AllowEditItem = False
        Me.CmPatGroup.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatGroup.FormattingEnabled = True
        Me.CmPatGroup.IntegralHeight = False
        Me.CmPatGroup.IsGreenEmptyAlways = False
        Me.CmPatGroup.IsMandatory = False
        Me.CmPatGroup.Location = New System.Drawing.Point(115, 120)
        Me.CmPatGroup.Name = "CmPatGroup"
        Me.CmPatGroup.Size = New System.Drawing.Size(80, 21)
        Me.CmPatGroup.TabIndex = 11
        '
        'CmFacility
        '
        Me.CmFacility.AllowAddItem = True
        Me.CmFacility.AllowAllProviders = False
        Me.CmFacility.AllowDrop = True
        Me.CmFacility.AllowEditItem = False
        Me.CmFacility.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmFacility.FormattingEnabled = True
        Me.CmFacility.IntegralHeight = False
        Me.CmFacility.IsGreenEmptyAlways = False
        Me.CmFacility.IsMandatory = False
        Me.CmFacility.Location = New System.Drawing.Point(115, 150)
        Me.CmFacility.Name = "CmFacility"
        Me.CmFacility.Size = New System.Drawing.Size(175, 21)
        Me.CmFacility.TabIndex = 12
        '
        'RbFacility
        '
        Me.RbFacility.AutoCheck = False
        Me.RbFacility.AutoSize = True
        Me.RbFacility.Location = New System.Drawing.Point(15, 150)
        Me.RbFacility.Name = "RbFacility"
        Me.RbFacility.Size = New System.Drawing.Size(65, 17)
        Me.RbFacility.TabIndex = 7
        Me.RbFacility.TabStop = True
        Me.RbFacility.Text = "&Facilities"
        '
        'TxYTD
        '
        Me.TxYTD.ExcludeMaskFromValue = False
        Me.TxYTD.IsGreenEmptyAlways = False
        Me.TxYTD.IsMandatory = False
        Me.TxYTD.Location = New System.Drawing.Point(115, 203)
        Me.TxYTD.Name = "TxYTD"
        Me.TxYTD.Size = New System.Drawing.Size(70, 20)
        Me.TxYTD.TabIndex = 93
        Me.TxYTD.Text = "07/08/2004"
        Me.TxYTD.Value = New Date(2004, 7, 8, 19, 59, 13, 546)
        '
        'FrRptPayments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(315, 263)
        Me.Controls.Add(Me.TxYTD)
        Me.Controls.Add(Me.CmFacility)
        Me.Controls.Add(Me.RbFacility)
        Me.Controls.Add(Me.CmPatGroup)
        Me.Controls.Add(Me.RbPatGroup)
        Me.Controls.Add(Me.RbProvider)
        Me.Controls.Add(Me.RbDOS)
        Me.Controls.Add(Me.RbFileDate)
        Me.Controls.Add(Me.CmProvider)
        Me.Controls.Add(Me.ChIncludeYTD)
        Me.Controls.Add(Me.LbTo)
        Me.Controls.Add(Me.LbFrom)
        Me.Controls.Add(Me.TxTo)
        Me.Controls.Add(Me.TxFrom)
        Me.Controls.Add(Me.SpBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrRptPayments"
        Me.Text = "Payments and Adjustments Report Setup"
        Me.Controls.SetChildIndex(Me.SpBox1, 0)
        Me.Controls.SetChildIndex(Me.TxFrom, 0)
        Me.Controls.SetChildIndex(Me.TxTo, 0)
        Me.Controls.SetChildIndex(Me.LbFrom, 0)
        Me.Controls.SetChildIndex(Me.LbTo, 0)
        Me.Controls.SetChildIndex(Me.ChIncludeYTD, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.CmProvider, 0)
        Me.Controls.SetChildIndex(Me.RbFileDate, 0)
        Me.Controls.SetChildIndex(Me.RbDOS, 0)
        Me.Controls.SetChildIndex(Me.RbProvider, 0)
        Me.Controls.SetChildIndex(Me.RbPatGroup, 0)
        Me.Controls.SetChildIndex(Me.CmPatGroup, 0)
        Me.Controls.SetChildIndex(Me.RbFacility, 0)
        Me.Controls.SetChildIndex(Me.CmFacility, 0)
        Me.Controls.SetChildIndex(Me.TxYTD, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CmProvider As RalmeVio.spCmbProvider
    Friend WithEvents TxFrom As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxTo As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents LbFrom As RalmeVio.BsLabel
    Friend WithEvents LbTo As RalmeVio.BsLabel
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents RbFileDate As System.Windows.Forms.RadioButton
    Friend WithEvents RbDOS As System.Windows.Forms.RadioButton
    Friend WithEvents RbPatGroup As System.Windows.Forms.RadioButton
    Friend WithEvents RbProvider As System.Windows.Forms.RadioButton
    Friend WithEvents CmPatGroup As RalmeVio.spCmbPatGroup
    Friend WithEvents CmFacility As RalmeVio.spCmbFacility2
    Friend WithEvents RbFacility As RalmeVio.BsRadioButton
    Friend WithEvents TxYTD As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents ChIncludeYTD As RalmeVio.BsCheckBox
End Class
