<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrSelectProviderToCopy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrSelectProviderToCopy))
        Me.LbProvFrom = New System.Windows.Forms.Label()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.LbProvTo = New System.Windows.Forms.Label()
        Me.CmFromProvider = New RalmeVio.spCmbProvider()
        Me.CmToProvider = New RalmeVio.spCmbProvider()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(288, 74)
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(193, 74)
        '
        'LbProvFrom
        '
        Me.LbProvFrom.AutoSize = True
        Me.LbProvFrom.Location = New System.Drawing.Point(9, 33)
        Me.LbProvFrom.Name = "LbProvFrom"
        Me.LbProvFrom.Size = New System.Drawing.Size(49, 13)
        Me.LbProvFrom.TabIndex = 11
        Me.LbProvFrom.Text = "Provider:"
        '
        'SpBox1
        '
        Me.SpBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SpBox1.Location = New System.Drawing.Point(6, 8)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(372, 59)
        Me.SpBox1.TabIndex = 12
        Me.SpBox1.TabStop = False
        '
        'LbProvTo
        '
        Me.LbProvTo.AutoSize = True
        Me.LbProvTo.Location = New System.Drawing.Point(182, 33)
        Me.LbProvTo.Name = "LbProvTo"
        Me.LbProvTo.Size = New System.Drawing.Size(65, 13)
        Me.LbProvTo.TabIndex = 13
        Me.LbProvTo.Text = "To Provider:"
        '
        'CmFromProvider
        '
        Me.CmFromProvider.AllowAddItem = False
        Me.CmFromProvider.AllowAllProviders = True
        Me.CmFromProvider.AllowDrop = True
        Me.CmFromProvider.AllowEditItem = False
        Me.CmFromProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmFromProvider.IntegralHeight = False
        Me.CmFromProvider.IsGreenEmptyAlways = False
        Me.CmFromProvider.IsMandatory = False
        Me.CmFromProvider.Location = New System.Drawing.Point(59, 30)
        Me.CmFromProvider.Name = "CmFromProvider"
        Me.CmFromProvider.Size = New System.Drawing.Size(124, 21)
        Me.CmFromProvider.TabIndex = 14
        '
        'CmToProvider
        '
        Me.CmToProvider.AllowAddItem = False
        Me.CmToProvider.AllowAllProviders = True
        Me.CmToProvider.AllowDrop = True
        Me.CmToProvider.AllowEditItem = False
        Me.CmToProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmToProvider.IntegralHeight = False
        Me.CmToProvider.IsGreenEmptyAlways = False
        Me.CmToProvider.IsMandatory = False
        Me.CmToProvider.Location = New System.Drawing.Point(247, 30)
        Me.CmToProvider.Name = "CmToProvider"
        Me.CmToProvider.Size = New System.Drawing.Size(124, 21)
        Me.CmToProvider.TabIndex = 15
        '
        'FrSelectProviderToCopy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(383, 102)
        Me.Controls.Add(Me.CmToProvider)
        Me.Controls.Add(Me.CmFromProvider)
        Me.Controls.Add(Me.LbProvTo)
        Me.Controls.Add(Me.LbProvFrom)
        Me.Controls.Add(Me.SpBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrSelectProviderToCopy"
        Me.Text = "Select Provider"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.SpBox1, 0)
        Me.Controls.SetChildIndex(Me.LbProvFrom, 0)
        Me.Controls.SetChildIndex(Me.LbProvTo, 0)
        Me.Controls.SetChildIndex(Me.CmFromProvider, 0)
        Me.Controls.SetChildIndex(Me.CmToProvider, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LbProvFrom As System.Windows.Forms.Label
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents LbProvTo As System.Windows.Forms.Label
    Friend WithEvents CmFromProvider As RalmeVio.spCmbProvider
    Friend WithEvents CmToProvider As RalmeVio.spCmbProvider
End Class
