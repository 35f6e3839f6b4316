<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrSelectMonthToCopy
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LbMonth = New System.Windows.Forms.Label()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.TxMonth = New System.Windows.Forms.DateTimePicker()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(188, 74)
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(93, 74)
        '
        'LbMonth
        '
        Me.LbMonth.AutoSize = True
        Me.LbMonth.Location = New System.Drawing.Point(9, 33)
        Me.LbMonth.Name = "LbMonth"
        Me.LbMonth.Size = New System.Drawing.Size(80, 13)
        Me.LbMonth.TabIndex = 11
        Me.LbMonth.Text = "Month to copy:"
        '
        'SpBox1
        '
        Me.SpBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SpBox1.Location = New System.Drawing.Point(6, 8)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(272, 59)
        Me.SpBox1.TabIndex = 12
        Me.SpBox1.TabStop = False
        '
        'TxMonth
        '
        Me.TxMonth.CustomFormat = "MMMM yyyy"
        Me.TxMonth.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TxMonth.Location = New System.Drawing.Point(95, 30)
        Me.TxMonth.Name = "TxMonth"
        Me.TxMonth.ShowUpDown = True
        Me.TxMonth.Size = New System.Drawing.Size(170, 20)
        Me.TxMonth.TabIndex = 13
        '
        'FrSelectMonthToCopy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(283, 102)
        Me.Controls.Add(Me.TxMonth)
        Me.Controls.Add(Me.LbMonth)
        Me.Controls.Add(Me.SpBox1)
        Me.Name = "FrSelectMonthToCopy"
        Me.Text = "Select Month"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.SpBox1, 0)
        Me.Controls.SetChildIndex(Me.LbMonth, 0)
        Me.Controls.SetChildIndex(Me.TxMonth, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LbMonth As System.Windows.Forms.Label
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents TxMonth As System.Windows.Forms.DateTimePicker
End Class
