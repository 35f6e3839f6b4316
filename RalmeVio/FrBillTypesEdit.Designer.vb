<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrBillTypesEdit
    Inherits bsFormEdit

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrBillTypesEdit))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxCode = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxName = New System.Windows.Forms.TextBox()
        Me.BxGrid = New RalmeVio.spBox()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(343, 91)
        Me.BtCancel.TabIndex = 92
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(248, 91)
        Me.BtSave.TabIndex = 91
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Code:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCode
        '
        Me.TxCode.Location = New System.Drawing.Point(83, 22)
        Me.TxCode.MaxLength = 5
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(84, 20)
        Me.TxCode.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 20)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Description:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxName
        '
        Me.TxName.Location = New System.Drawing.Point(83, 48)
        Me.TxName.MaxLength = 50
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(343, 20)
        Me.TxName.TabIndex = 2
        '
        'BxGrid
        '
        Me.BxGrid.Location = New System.Drawing.Point(6, 12)
        Me.BxGrid.Name = "BxGrid"
        Me.BxGrid.Size = New System.Drawing.Size(426, 67)
        Me.BxGrid.TabIndex = 13
        Me.BxGrid.TabStop = False
        '
        'FrBillTypesEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(438, 119)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxCode)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxName)
        Me.Controls.Add(Me.BxGrid)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrBillTypesEdit"
        Me.Controls.SetChildIndex(Me.BxGrid, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.TxName, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.TxCode, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxCode As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxName As System.Windows.Forms.TextBox
    Friend WithEvents BxGrid As spBox
End Class
