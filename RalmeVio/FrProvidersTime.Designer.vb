Partial Class FrProvidersTime
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrProvidersTime))
        Me.BtClose = New RalmeVio.bsBtClose
        Me.BtAdd = New RalmeVio.bsBtAdd
        Me.BtDown = New RalmeVio.bsBtDown
        Me.BtUp = New RalmeVio.bsBtUp
        Me.BtDelete = New RalmeVio.bsBtDelete
        Me.LbRooms = New System.Windows.Forms.Label
        Me.LbDetails = New System.Windows.Forms.Label
        Me.SpBox2 = New RalmeVio.spBox
        Me.SpBox1 = New RalmeVio.spBox
        Me.LbDayShift = New System.Windows.Forms.Label
        Me.SpBox3 = New RalmeVio.spBox
        Me.LbCopy = New System.Windows.Forms.Label
        Me.SpBox4 = New RalmeVio.spBox
        Me.BtProviderCopy = New RalmeVio.BtZentevel
        Me.BtMonthCopy = New RalmeVio.BtZentevel
        Me.BtSetDayOff = New RalmeVio.BtZentevel
        Me.BtSetWorkDay = New RalmeVio.BtZentevel
        Me.BtDayAdj = New RalmeVio.BtZentevel
        Me.BtProvAdj = New RalmeVio.BtZentevel
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(610, 376)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 90
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtAdd
        '
        Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAdd.Hint = ""
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(43, 342)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(75, 25)
        Me.BtAdd.TabIndex = 93
        Me.BtAdd.Text = "&Add"
        Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtDown
        '
        Me.BtDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtDown.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDown.Hint = ""
        Me.BtDown.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtDown.Location = New System.Drawing.Point(12, 373)
        Me.BtDown.Name = "BtDown"
        Me.BtDown.Size = New System.Drawing.Size(25, 25)
        Me.BtDown.TabIndex = 92
        Me.BtDown.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtUp
        '
        Me.BtUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtUp.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtUp.Hint = ""
        Me.BtUp.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtUp.Location = New System.Drawing.Point(12, 342)
        Me.BtUp.Name = "BtUp"
        Me.BtUp.Size = New System.Drawing.Size(25, 25)
        Me.BtUp.TabIndex = 91
        Me.BtUp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtDelete
        '
        Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDelete.Hint = ""
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(43, 373)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(75, 25)
        Me.BtDelete.TabIndex = 94
        Me.BtDelete.Text = "&Delete"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbRooms
        '
        Me.LbRooms.AutoSize = True
        Me.LbRooms.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbRooms.Location = New System.Drawing.Point(12, 316)
        Me.LbRooms.Name = "LbRooms"
        Me.LbRooms.Size = New System.Drawing.Size(45, 13)
        Me.LbRooms.TabIndex = 99
        Me.LbRooms.Text = "Rooms"
        '
        'LbDetails
        '
        Me.LbDetails.AutoSize = True
        Me.LbDetails.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbDetails.Location = New System.Drawing.Point(145, 316)
        Me.LbDetails.Name = "LbDetails"
        Me.LbDetails.Size = New System.Drawing.Size(46, 13)
        Me.LbDetails.TabIndex = 100
        Me.LbDetails.Text = "Details"
        '
        'SpBox2
        '
        Me.SpBox2.Location = New System.Drawing.Point(6, 322)
        Me.SpBox2.Name = "SpBox2"
        Me.SpBox2.Size = New System.Drawing.Size(125, 80)
        Me.SpBox2.TabIndex = 103
        Me.SpBox2.TabStop = False
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(136, 322)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(139, 80)
        Me.SpBox1.TabIndex = 104
        Me.SpBox1.TabStop = False
        '
        'LbDayShift
        '
        Me.LbDayShift.AutoSize = True
        Me.LbDayShift.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbDayShift.Location = New System.Drawing.Point(294, 316)
        Me.LbDayShift.Name = "LbDayShift"
        Me.LbDayShift.Size = New System.Drawing.Size(59, 13)
        Me.LbDayShift.TabIndex = 105
        Me.LbDayShift.Text = "Day Shift"
        '
        'SpBox3
        '
        Me.SpBox3.Location = New System.Drawing.Point(283, 322)
        Me.SpBox3.Name = "SpBox3"
        Me.SpBox3.Size = New System.Drawing.Size(138, 80)
        Me.SpBox3.TabIndex = 106
        Me.SpBox3.TabStop = False
        '
        'LbCopy
        '
        Me.LbCopy.AutoSize = True
        Me.LbCopy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbCopy.Location = New System.Drawing.Point(435, 316)
        Me.LbCopy.Name = "LbCopy"
        Me.LbCopy.Size = New System.Drawing.Size(35, 13)
        Me.LbCopy.TabIndex = 109
        Me.LbCopy.Text = "Copy"
        '
        'SpBox4
        '
        Me.SpBox4.Location = New System.Drawing.Point(427, 322)
        Me.SpBox4.Name = "SpBox4"
        Me.SpBox4.Size = New System.Drawing.Size(115, 80)
        Me.SpBox4.TabIndex = 110
        Me.SpBox4.TabStop = False
        '
        'BtProviderCopy
        '
        Me.BtProviderCopy.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtProviderCopy.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtProviderCopy.Hint = ""
        Me.BtProviderCopy.Image = My.Resources.Resources.BTCOPY
        Me.BtProviderCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtProviderCopy.Location = New System.Drawing.Point(434, 373)
        Me.BtProviderCopy.Name = "BtProviderCopy"
        Me.BtProviderCopy.Size = New System.Drawing.Size(89, 25)
        Me.BtProviderCopy.TabIndex = 107
        Me.BtProviderCopy.Text = "Provider"
        Me.BtProviderCopy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtMonthCopy
        '
        Me.BtMonthCopy.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtMonthCopy.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtMonthCopy.Hint = ""
        Me.BtMonthCopy.Image = My.Resources.Resources.BTCOPY
        Me.BtMonthCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtMonthCopy.Location = New System.Drawing.Point(434, 342)
        Me.BtMonthCopy.Name = "BtMonthCopy"
        Me.BtMonthCopy.Size = New System.Drawing.Size(89, 25)
        Me.BtMonthCopy.TabIndex = 108
        Me.BtMonthCopy.Text = "Month"
        Me.BtMonthCopy.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSetDayOff
        '
        Me.BtSetDayOff.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtSetDayOff.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSetDayOff.Hint = ""
        Me.BtSetDayOff.Image = My.Resources.Resources.BTDELETE_A_16x16_256
        Me.BtSetDayOff.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSetDayOff.Location = New System.Drawing.Point(290, 373)
        Me.BtSetDayOff.Name = "BtSetDayOff"
        Me.BtSetDayOff.Size = New System.Drawing.Size(113, 25)
        Me.BtSetDayOff.TabIndex = 97
        Me.BtSetDayOff.Text = "Set Day Off"
        Me.BtSetDayOff.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSetWorkDay
        '
        Me.BtSetWorkDay.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtSetWorkDay.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSetWorkDay.Hint = ""
        Me.BtSetWorkDay.Image = My.Resources.Resources.CHECK_A
        Me.BtSetWorkDay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSetWorkDay.Location = New System.Drawing.Point(290, 342)
        Me.BtSetWorkDay.Name = "BtSetWorkDay"
        Me.BtSetWorkDay.Size = New System.Drawing.Size(113, 25)
        Me.BtSetWorkDay.TabIndex = 98
        Me.BtSetWorkDay.Text = "Set Work Day"
        Me.BtSetWorkDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtDayAdj
        '
        Me.BtDayAdj.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtDayAdj.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDayAdj.Hint = ""
        Me.BtDayAdj.Image = My.Resources.Resources.BTSETUP_H
        Me.BtDayAdj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDayAdj.Location = New System.Drawing.Point(144, 373)
        Me.BtDayAdj.Name = "BtDayAdj"
        Me.BtDayAdj.Size = New System.Drawing.Size(116, 25)
        Me.BtDayAdj.TabIndex = 96
        Me.BtDayAdj.Text = "Adjust Day"
        Me.BtDayAdj.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtProvAdj
        '
        Me.BtProvAdj.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtProvAdj.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtProvAdj.Hint = ""
        Me.BtProvAdj.Image = My.Resources.Resources.BTSETUP_H
        Me.BtProvAdj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtProvAdj.Location = New System.Drawing.Point(144, 342)
        Me.BtProvAdj.Name = "BtProvAdj"
        Me.BtProvAdj.Size = New System.Drawing.Size(116, 25)
        Me.BtProvAdj.TabIndex = 95
        Me.BtProvAdj.Text = "Setup Provider"
        Me.BtProvAdj.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrProvidersTime
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(710, 408)
        Me.Controls.Add(Me.LbCopy)
        Me.Controls.Add(Me.BtProviderCopy)
        Me.Controls.Add(Me.BtMonthCopy)
        Me.Controls.Add(Me.SpBox4)
        Me.Controls.Add(Me.LbDayShift)
        Me.Controls.Add(Me.LbDetails)
        Me.Controls.Add(Me.LbRooms)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.BtUp)
        Me.Controls.Add(Me.BtDown)
        Me.Controls.Add(Me.BtAdd)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.BtSetDayOff)
        Me.Controls.Add(Me.BtSetWorkDay)
        Me.Controls.Add(Me.BtDayAdj)
        Me.Controls.Add(Me.BtProvAdj)
        Me.Controls.Add(Me.SpBox2)
        Me.Controls.Add(Me.SpBox1)
        Me.Controls.Add(Me.SpBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrProvidersTime"
        Me.Text = "FrProvidersTime"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents Grid1 As GridTimeTable
    Friend WithEvents BtAdd As bsBtAdd
    Friend WithEvents BtDown As bsBtDown
    Friend WithEvents BtUp As bsBtUp
    Friend WithEvents BtDelete As bsBtDelete
    Friend WithEvents BtProvAdj As BtZentevel
    Friend WithEvents BtDayAdj As BtZentevel
    Friend WithEvents BtSetWorkDay As BtZentevel
    Friend WithEvents BtSetDayOff As BtZentevel
    Friend WithEvents BtClose As bsBtClose
    Friend WithEvents LbRooms As System.Windows.Forms.Label
    Friend WithEvents LbDetails As System.Windows.Forms.Label
    Friend WithEvents SpBox2 As RalmeVio.spBox
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents LbDayShift As System.Windows.Forms.Label
    Friend WithEvents SpBox3 As RalmeVio.spBox
    Friend WithEvents LbCopy As System.Windows.Forms.Label
    Friend WithEvents BtProviderCopy As RalmeVio.BtZentevel
    Friend WithEvents BtMonthCopy As RalmeVio.BtZentevel
    Friend WithEvents SpBox4 As RalmeVio.spBox
End Class
