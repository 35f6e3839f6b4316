Partial Class FrMixData
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
    Friend WithEvents BtMixData As RalmeVio.bsBtDelete
    Friend WithEvents ChPatient As System.Windows.Forms.CheckBox
    Friend WithEvents PrBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ChFacility As System.Windows.Forms.CheckBox
    Friend WithEvents ChInsurance As System.Windows.Forms.CheckBox
    Friend WithEvents ChProvider As System.Windows.Forms.CheckBox
    Friend WithEvents ChUsers As System.Windows.Forms.CheckBox
    Friend WithEvents ChReindex As System.Windows.Forms.CheckBox
    Friend WithEvents BtHelp As RalmeVio.bsBtOpen

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrMixData))
        Me.SpBox1 = New spBox()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.BtMixData = New RalmeVio.bsBtDelete()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ChPatient = New System.Windows.Forms.CheckBox()
        Me.ChFacility = New System.Windows.Forms.CheckBox()
        Me.ChInsurance = New System.Windows.Forms.CheckBox()
        Me.PrBar = New System.Windows.Forms.ProgressBar()
        Me.ChProvider = New System.Windows.Forms.CheckBox()
        Me.ChUsers = New System.Windows.Forms.CheckBox()
        Me.ChReindex = New System.Windows.Forms.CheckBox()
        Me.BtHelp = New RalmeVio.bsBtOpen()
        Me.SuspendLayout
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(335, 220)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = false
        '
        'BtCancel
        '
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(250, 230)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 8
        Me.BtCancel.Text = "&Cancel"
        '
        'BtMixData
        '
        Me.BtMixData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtMixData.Location = New System.Drawing.Point(155, 230)
        Me.BtMixData.Name = "BtMixData"
        Me.BtMixData.Size = New System.Drawing.Size(90, 25)
        Me.BtMixData.TabIndex = 9
        Me.BtMixData.Text = "Mix Data"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204,Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 25)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Select Options:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChPatient
        '
        Me.ChPatient.Location = New System.Drawing.Point(15, 45)
        Me.ChPatient.Name = "ChPatient"
        Me.ChPatient.Size = New System.Drawing.Size(255, 24)
        Me.ChPatient.TabIndex = 1
        Me.ChPatient.Text = "Mix Patient Personal Data"
        '
        'ChFacility
        '
        Me.ChFacility.Location = New System.Drawing.Point(15, 70)
        Me.ChFacility.Name = "ChFacility"
        Me.ChFacility.Size = New System.Drawing.Size(255, 24)
        Me.ChFacility.TabIndex = 2
        Me.ChFacility.Text = "Mix Facility Data"
        '
        'ChInsurance
        '
        Me.ChInsurance.Location = New System.Drawing.Point(15, 95)
        Me.ChInsurance.Name = "ChInsurance"
        Me.ChInsurance.Size = New System.Drawing.Size(255, 24)
        Me.ChInsurance.TabIndex = 3
        Me.ChInsurance.Text = "Mix Insurance Companies Data"
        '
        'PrBar
        '
        Me.PrBar.Location = New System.Drawing.Point(15, 200)
        Me.PrBar.Name = "PrBar"
        Me.PrBar.Size = New System.Drawing.Size(315, 10)
        Me.PrBar.TabIndex = 6
        '
        'ChProvider
        '
        Me.ChProvider.Location = New System.Drawing.Point(15, 120)
        Me.ChProvider.Name = "ChProvider"
        Me.ChProvider.Size = New System.Drawing.Size(255, 24)
        Me.ChProvider.TabIndex = 4
        Me.ChProvider.Text = "Mix Providers Data"
        '
        'ChUsers
        '
        Me.ChUsers.Location = New System.Drawing.Point(15, 145)
        Me.ChUsers.Name = "ChUsers"
        Me.ChUsers.Size = New System.Drawing.Size(255, 24)
        Me.ChUsers.TabIndex = 5
        Me.ChUsers.Text = "Remove Users login"
        '
        'ChReindex
        '
        Me.ChReindex.Location = New System.Drawing.Point(15, 170)
        Me.ChReindex.Name = "ChReindex"
        Me.ChReindex.Size = New System.Drawing.Size(255, 24)
        Me.ChReindex.TabIndex = 6
        Me.ChReindex.Text = "Reindex data"
        '
        'BtHelp
        '
        Me.BtHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtHelp.Location = New System.Drawing.Point(5, 230)
        Me.BtHelp.Name = "BtHelp"
        Me.BtHelp.Size = New System.Drawing.Size(80, 25)
        Me.BtHelp.TabIndex = 7
        Me.BtHelp.Text = "Help"
        '
        'FrMixData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(344, 258)
        Me.Controls.Add(Me.BtHelp)
        Me.Controls.Add(Me.ChReindex)
        Me.Controls.Add(Me.ChUsers)
        Me.Controls.Add(Me.ChProvider)
        Me.Controls.Add(Me.PrBar)
        Me.Controls.Add(Me.ChInsurance)
        Me.Controls.Add(Me.ChFacility)
        Me.Controls.Add(Me.ChPatient)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtMixData)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "FrMixData"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = String.Format("Mix {0} Personal Data", Main.C_MED)
        Me.ResumeLayout(false)

End Sub
End Class
