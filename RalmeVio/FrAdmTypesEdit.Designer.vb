Partial Class FrAdmTypesEdit
    Inherits bsFormEdit

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BxGrid As RalmeVio.spBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents TxName As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxName = New System.Windows.Forms.TextBox()
        Me.BxGrid = New RalmeVio.spBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxCode = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(363, 76)
        Me.BtCancel.TabIndex = 6
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(268, 76)
        Me.BtSave.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(22, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Description:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxName
        '
        Me.TxName.Location = New System.Drawing.Point(92, 41)
        Me.TxName.MaxLength = 50
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(350, 20)
        Me.TxName.TabIndex = 2
        '
        'BxGrid
        '
        Me.BxGrid.Location = New System.Drawing.Point(12, 6)
        Me.BxGrid.Name = "BxGrid"
        Me.BxGrid.Size = New System.Drawing.Size(439, 66)
        Me.BxGrid.TabIndex = 0
        Me.BxGrid.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(22, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Code:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxCode
        '
        Me.TxCode.Location = New System.Drawing.Point(92, 18)
        Me.TxCode.MaxLength = 50
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(350, 20)
        Me.TxCode.TabIndex = 8
        '
        'FrAdmTypesEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(458, 104)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxCode)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxName)
        Me.Controls.Add(Me.BxGrid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MinimizeBox = False
        Me.Name = "FrAdmTypesEdit"
        Me.Controls.SetChildIndex(Me.BxGrid, 0)
        Me.Controls.SetChildIndex(Me.TxName, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.TxCode, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxCode As System.Windows.Forms.TextBox
End Class
