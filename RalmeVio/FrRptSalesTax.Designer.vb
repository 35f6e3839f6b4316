<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRptSalesTax
    Inherits bsFormOkCancel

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRptSalesTax))
        Me.SpBox1 = New RalmeVio.spBox
        Me.RbDOS = New RalmeVio.BsRadioButton
        Me.RbFileDate = New RalmeVio.BsRadioButton
        Me.LbTo = New RalmeVio.BsLabel
        Me.TxTo = New RalmeVio.bsMask.bsDateTextBox
        Me.TxFrom = New RalmeVio.bsMask.bsDateTextBox
        Me.LbFrom = New RalmeVio.BsLabel
        Me.CmProvider = New RalmeVio.spCmbProvider
        Me.LbProvider = New RalmeVio.BsLabel
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(161, 122)
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(66, 122)
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(4, 6)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(249, 109)
        Me.SpBox1.TabIndex = 1
        Me.SpBox1.TabStop = False
        '
        'RbDOS
        '
        Me.RbDOS.AutoCheck = False
        Me.RbDOS.AutoSize = True
        Me.RbDOS.Location = New System.Drawing.Point(73, 32)
        Me.RbDOS.Name = "RbDOS"
        Me.RbDOS.Size = New System.Drawing.Size(99, 17)
        Me.RbDOS.TabIndex = 8
        Me.RbDOS.TabStop = True
        Me.RbDOS.Text = "&Date of Service"
        '
        'RbFileDate
        '
        Me.RbFileDate.AutoCheck = False
        Me.RbFileDate.AutoSize = True
        Me.RbFileDate.Location = New System.Drawing.Point(73, 12)
        Me.RbFileDate.Name = "RbFileDate"
        Me.RbFileDate.Size = New System.Drawing.Size(67, 17)
        Me.RbFileDate.TabIndex = 7
        Me.RbFileDate.TabStop = True
        Me.RbFileDate.Text = "&File Date"
        '
        'LbTo
        '
        Me.LbTo.Location = New System.Drawing.Point(148, 57)
        Me.LbTo.Name = "LbTo"
        Me.LbTo.Size = New System.Drawing.Size(24, 20)
        Me.LbTo.TabIndex = 6
        Me.LbTo.Text = "To:"
        Me.LbTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxTo
        '
        Me.TxTo.ExcludeMaskFromValue = False
        Me.TxTo.IsGreenEmptyAlways = False
        Me.TxTo.IsMandatory = False
        Me.TxTo.Location = New System.Drawing.Point(178, 57)
        Me.TxTo.Name = "TxTo"
        Me.TxTo.Size = New System.Drawing.Size(70, 20)
        Me.TxTo.TabIndex = 10
        Me.TxTo.Text = "07/08/2004"
        Me.TxTo.Value = New Date(2004, 7, 8, 19, 59, 20, 421)
        '
        'TxFrom
        '
        Me.TxFrom.ExcludeMaskFromValue = False
        Me.TxFrom.IsGreenEmptyAlways = False
        Me.TxFrom.IsMandatory = False
        Me.TxFrom.Location = New System.Drawing.Point(73, 57)
        Me.TxFrom.Name = "TxFrom"
        Me.TxFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxFrom.TabIndex = 9
        Me.TxFrom.Text = "07/08/2004"
        Me.TxFrom.Value = New Date(2004, 7, 8, 19, 59, 13, 546)
        '
        'LbFrom
        '
        Me.LbFrom.Location = New System.Drawing.Point(18, 57)
        Me.LbFrom.Name = "LbFrom"
        Me.LbFrom.Size = New System.Drawing.Size(40, 20)
        Me.LbFrom.TabIndex = 5
        Me.LbFrom.Text = "From:"
        Me.LbFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.CmProvider.Location = New System.Drawing.Point(73, 83)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(175, 21)
        Me.CmProvider.TabIndex = 12
        '
        'LbProvider
        '
        Me.LbProvider.Location = New System.Drawing.Point(17, 85)
        Me.LbProvider.Name = "LbProvider"
        Me.LbProvider.Size = New System.Drawing.Size(55, 20)
        Me.LbProvider.TabIndex = 15
        Me.LbProvider.Text = "Provider:"
        Me.LbProvider.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrRptSalesTax
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(256, 150)
        Me.Controls.Add(Me.LbProvider)
        Me.Controls.Add(Me.CmProvider)
        Me.Controls.Add(Me.RbDOS)
        Me.Controls.Add(Me.RbFileDate)
        Me.Controls.Add(Me.LbTo)
        Me.Controls.Add(Me.TxTo)
        Me.Controls.Add(Me.TxFrom)
        Me.Controls.Add(Me.LbFrom)
        Me.Controls.Add(Me.SpBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrRptSalesTax"
        Me.Text = "Sales Tax Report Setup"
        Me.Controls.SetChildIndex(Me.SpBox1, 0)
        Me.Controls.SetChildIndex(Me.LbFrom, 0)
        Me.Controls.SetChildIndex(Me.TxFrom, 0)
        Me.Controls.SetChildIndex(Me.TxTo, 0)
        Me.Controls.SetChildIndex(Me.LbTo, 0)
        Me.Controls.SetChildIndex(Me.RbFileDate, 0)
        Me.Controls.SetChildIndex(Me.RbDOS, 0)
        Me.Controls.SetChildIndex(Me.CmProvider, 0)
        Me.Controls.SetChildIndex(Me.LbProvider, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents RbDOS As RalmeVio.BsRadioButton
    Friend WithEvents RbFileDate As RalmeVio.BsRadioButton
    Friend WithEvents LbTo As RalmeVio.BsLabel
    Friend WithEvents TxTo As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxFrom As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents LbFrom As RalmeVio.BsLabel
    Friend WithEvents CmProvider As RalmeVio.spCmbProvider
    Friend WithEvents LbProvider As RalmeVio.BsLabel
End Class
