<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrCustomizeReports
    Inherits bsFormRf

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrCustomizeReports))
        Me.ChRptList = New System.Windows.Forms.CheckBox()
        Me.ChRptFinancial = New System.Windows.Forms.CheckBox()
        Me.ChRptPatients = New System.Windows.Forms.CheckBox()
        Me.ChRptSch = New System.Windows.Forms.CheckBox()
        Me.ChRptClaim = New System.Windows.Forms.CheckBox()
        Me.Bx1 = New System.Windows.Forms.GroupBox()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.Bx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChRptList
        '
        Me.ChRptList.Location = New System.Drawing.Point(10, 57)
        Me.ChRptList.Name = "ChRptList"
        Me.ChRptList.Size = New System.Drawing.Size(95, 20)
        Me.ChRptList.TabIndex = 2
        Me.ChRptList.Text = "List"
        '
        'ChRptFinancial
        '
        Me.ChRptFinancial.Location = New System.Drawing.Point(10, 83)
        Me.ChRptFinancial.Name = "ChRptFinancial"
        Me.ChRptFinancial.Size = New System.Drawing.Size(166, 20)
        Me.ChRptFinancial.TabIndex = 3
        Me.ChRptFinancial.Text = "Financial Management"
        '
        'ChRptPatients
        '
        Me.ChRptPatients.Location = New System.Drawing.Point(10, 109)
        Me.ChRptPatients.Name = "ChRptPatients"
        Me.ChRptPatients.Size = New System.Drawing.Size(95, 20)
        Me.ChRptPatients.TabIndex = 5
        Me.ChRptPatients.Text = "Patients"
        '
        'ChRptSch
        '
        Me.ChRptSch.Location = New System.Drawing.Point(10, 135)
        Me.ChRptSch.Name = "ChRptSch"
        Me.ChRptSch.Size = New System.Drawing.Size(95, 20)
        Me.ChRptSch.TabIndex = 6
        Me.ChRptSch.Text = "Schedule"
        '
        'ChRptClaim
        '
        Me.ChRptClaim.Location = New System.Drawing.Point(10, 31)
        Me.ChRptClaim.Name = "ChRptClaim"
        Me.ChRptClaim.Size = New System.Drawing.Size(122, 20)
        Me.ChRptClaim.TabIndex = 1
        Me.ChRptClaim.Text = "Claim Management"
        '
        'Bx1
        '
        Me.Bx1.Controls.Add(Me.ChRptClaim)
        Me.Bx1.Controls.Add(Me.ChRptList)
        Me.Bx1.Controls.Add(Me.ChRptPatients)
        Me.Bx1.Controls.Add(Me.ChRptSch)
        Me.Bx1.Controls.Add(Me.ChRptFinancial)
        Me.Bx1.Location = New System.Drawing.Point(6, 4)
        Me.Bx1.Name = "Bx1"
        Me.Bx1.Size = New System.Drawing.Size(188, 178)
        Me.Bx1.TabIndex = 26
        Me.Bx1.TabStop = False
        Me.Bx1.Text = "Reports"
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(7, 188)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 93
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(102, 188)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 94
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrCustomizeReports
        '
        Me.AcceptButton = Me.BtSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(198, 218)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.Bx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrCustomizeReports"
        Me.Text = "Customize Reports"
        Me.Bx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ChRptList As System.Windows.Forms.CheckBox
    Friend WithEvents ChRptFinancial As System.Windows.Forms.CheckBox
    Friend WithEvents ChRptPatients As System.Windows.Forms.CheckBox
    Friend WithEvents ChRptSch As System.Windows.Forms.CheckBox
    Friend WithEvents ChRptClaim As System.Windows.Forms.CheckBox
    Friend WithEvents Bx1 As System.Windows.Forms.GroupBox
    Friend WithEvents BtSave As RalmeVio.bsBtSave
    Friend WithEvents BtCancel As RalmeVio.bsBtCancel
End Class
