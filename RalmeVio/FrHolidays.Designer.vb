Partial Class FrHolidays
    Inherits RalmeVio.bsFormRf

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents BtClose As RalmeVio.bsBtClose

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrHolidays))
        Me.SpBox1 = New RalmeVio.spBox
        Me.BtClose = New RalmeVio.bsBtClose
        Me.oCalendar = New System.Windows.Forms.MonthCalendar
        Me.TxName = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(265, 260)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'BtClose
        '
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(180, 270)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 90
        Me.BtClose.Text = "&Close"
        '
        'oCalendar
        '
        Me.oCalendar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.oCalendar.Location = New System.Drawing.Point(26, 20)
        Me.oCalendar.MaxSelectionCount = 1
        Me.oCalendar.Name = "oCalendar"
        Me.oCalendar.TabIndex = 1
        '
        'TxName
        '
        Me.TxName.Location = New System.Drawing.Point(20, 230)
        Me.TxName.MaxLength = 30
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(235, 20)
        Me.TxName.TabIndex = 2
        '
        'FrHolidays
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(274, 303)
        Me.Controls.Add(Me.oCalendar)
        Me.Controls.Add(Me.TxName)
        Me.Controls.Add(Me.SpBox1)
        Me.Controls.Add(Me.BtClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrHolidays"
        Me.Text = "Holidays"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents oCalendar As System.Windows.Forms.MonthCalendar
    Friend WithEvents TxName As System.Windows.Forms.TextBox
End Class
