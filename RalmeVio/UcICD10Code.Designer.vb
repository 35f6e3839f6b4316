<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcICD10Code
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TxApproxFlag = New RalmeVio.BsLabel()
        Me.TxName = New RalmeVio.BsLabel()
        Me.LbText1 = New RalmeVio.BsLabel()
        Me.ChCode = New RalmeVio.BsCheckBox()
        Me.SuspendLayout()
        '
        'TxApproxFlag
        '
        Me.TxApproxFlag.ForeColor = System.Drawing.Color.Tomato
        Me.TxApproxFlag.Location = New System.Drawing.Point(527, 3)
        Me.TxApproxFlag.Name = "TxApproxFlag"
        Me.TxApproxFlag.Size = New System.Drawing.Size(66, 24)
        Me.TxApproxFlag.TabIndex = 3
        Me.TxApproxFlag.Text = "<>"
        Me.TxApproxFlag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxName
        '
        Me.TxName.Location = New System.Drawing.Point(102, 0)
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(419, 24)
        Me.TxName.TabIndex = 2
        Me.TxName.Text = "<Name>"
        Me.TxName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbText1
        '
        Me.LbText1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LbText1.Location = New System.Drawing.Point(24, 24)
        Me.LbText1.Name = "LbText1"
        Me.LbText1.Size = New System.Drawing.Size(93, 24)
        Me.LbText1.TabIndex = 1
        Me.LbText1.Text = "With/OR"
        Me.LbText1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChCode
        '
        Me.ChCode.AutoSize = True
        Me.ChCode.ForeColor = System.Drawing.Color.Blue
        Me.ChCode.Location = New System.Drawing.Point(3, 3)
        Me.ChCode.Name = "ChCode"
        Me.ChCode.Size = New System.Drawing.Size(93, 21)
        Me.ChCode.TabIndex = 0
        Me.ChCode.Text = "<ChCode>"
        Me.ChCode.UseVisualStyleBackColor = True
        '
        'UcICD10Code
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TxApproxFlag)
        Me.Controls.Add(Me.TxName)
        Me.Controls.Add(Me.LbText1)
        Me.Controls.Add(Me.ChCode)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "UcICD10Code"
        Me.Size = New System.Drawing.Size(602, 53)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ChCode As BsCheckBox
    Friend WithEvents LbText1 As BsLabel
    Friend WithEvents TxName As BsLabel
    Friend WithEvents TxApproxFlag As BsLabel
End Class
