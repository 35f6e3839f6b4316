<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrPriorAutEdit
    Inherits RalmeVio.bsFormEdit

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents TxPatient As RalmeVio.bsTextbox
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents LbVisited As RalmeVio.BsLabel
    Friend WithEvents TxName As RalmeVio.bsTextbox
    Friend WithEvents TxMaxDate As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents CmMaxVisits As System.Windows.Forms.ComboBox
    Friend WithEvents ChDisable As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As RalmeVio.BsLabel
    Friend WithEvents Label3 As RalmeVio.BsLabel
    Friend WithEvents TxCode As RalmeVio.bsTextbox
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrPriorAutEdit))
        Me.Label3 = New RalmeVio.BsLabel()
        Me.Label2 = New RalmeVio.BsLabel()
        Me.TxCode = New RalmeVio.bsTextbox()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.TxName = New RalmeVio.bsTextbox()
        Me.TxMaxDate = New RalmeVio.bsMask.bsDateTextBox()
        Me.CmMaxVisits = New System.Windows.Forms.ComboBox()
        Me.ChDisable = New System.Windows.Forms.CheckBox()
        Me.LbVisited = New RalmeVio.BsLabel()
        Me.TxPatient = New RalmeVio.bsTextbox()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.TxDescrp = New RalmeVio.bsTextbox()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(241, 197)
        Me.BtCancel.TabIndex = 92
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(146, 197)
        Me.BtSave.TabIndex = 91
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Prior Authorization #"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(45, 107)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "# of Visits"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxCode
        '
        Me.TxCode.IsGreenEmptyAlways = False
        Me.TxCode.IsMandatory = False
        Me.TxCode.Location = New System.Drawing.Point(130, 45)
        Me.TxCode.MaxLength = 30
        Me.TxCode.Name = "TxCode"
        Me.TxCode.Size = New System.Drawing.Size(190, 20)
        Me.TxCode.TabIndex = 2
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(325, 186)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(30, 137)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(90, 20)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "Expires"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxName
        '
        Me.TxName.IsGreenEmptyAlways = False
        Me.TxName.IsMandatory = False
        Me.TxName.Location = New System.Drawing.Point(125, 47)
        Me.TxName.MaxLength = 30
        Me.TxName.Name = "TxName"
        Me.TxName.Size = New System.Drawing.Size(190, 20)
        Me.TxName.TabIndex = 6
        '
        'TxMaxDate
        '
        Me.TxMaxDate.ExcludeMaskFromValue = False
        Me.TxMaxDate.IsGreenEmptyAlways = False
        Me.TxMaxDate.IsMandatory = False
        Me.TxMaxDate.Location = New System.Drawing.Point(130, 137)
        Me.TxMaxDate.Name = "TxMaxDate"
        Me.TxMaxDate.Size = New System.Drawing.Size(100, 20)
        Me.TxMaxDate.TabIndex = 4
        Me.TxMaxDate.Text = "10/16/2006"
        Me.TxMaxDate.Value = New Date(2006, 10, 16, 0, 47, 33, 984)
        '
        'CmMaxVisits
        '
        Me.CmMaxVisits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmMaxVisits.FormattingEnabled = True
        Me.CmMaxVisits.Location = New System.Drawing.Point(130, 107)
        Me.CmMaxVisits.MaxLength = 3
        Me.CmMaxVisits.Name = "CmMaxVisits"
        Me.CmMaxVisits.Size = New System.Drawing.Size(85, 21)
        Me.CmMaxVisits.TabIndex = 3
        '
        'ChDisable
        '
        Me.ChDisable.AutoSize = True
        Me.ChDisable.Location = New System.Drawing.Point(130, 167)
        Me.ChDisable.Name = "ChDisable"
        Me.ChDisable.Size = New System.Drawing.Size(61, 17)
        Me.ChDisable.TabIndex = 5
        Me.ChDisable.Text = "&Disable"
        Me.ChDisable.UseVisualStyleBackColor = True
        '
        'LbVisited
        '
        Me.LbVisited.Location = New System.Drawing.Point(225, 107)
        Me.LbVisited.Name = "LbVisited"
        Me.LbVisited.Size = New System.Drawing.Size(95, 20)
        Me.LbVisited.TabIndex = 0
        Me.LbVisited.Text = "()"
        Me.LbVisited.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxPatient
        '
        Me.TxPatient.IsGreenEmptyAlways = False
        Me.TxPatient.IsMandatory = False
        Me.TxPatient.Location = New System.Drawing.Point(130, 15)
        Me.TxPatient.MaxLength = 30
        Me.TxPatient.Name = "TxPatient"
        Me.TxPatient.ReadOnly = True
        Me.TxPatient.Size = New System.Drawing.Size(190, 20)
        Me.TxPatient.TabIndex = 1
        '
        'BsLabel2
        '
        Me.BsLabel2.Location = New System.Drawing.Point(10, 15)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(110, 20)
        Me.BsLabel2.TabIndex = 93
        Me.BsLabel2.Text = "Patient"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxDescrp
        '
        Me.TxDescrp.IsGreenEmptyAlways = False
        Me.TxDescrp.IsMandatory = False
        Me.TxDescrp.Location = New System.Drawing.Point(130, 70)
        Me.TxDescrp.MaxLength = 60
        Me.TxDescrp.Multiline = True
        Me.TxDescrp.Name = "TxDescrp"
        Me.TxDescrp.Size = New System.Drawing.Size(190, 33)
        Me.TxDescrp.TabIndex = 95
        '
        'BsLabel3
        '
        Me.BsLabel3.Location = New System.Drawing.Point(10, 71)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(110, 20)
        Me.BsLabel3.TabIndex = 94
        Me.BsLabel3.Text = "Description "
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrPriorAutEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(336, 225)
        Me.Controls.Add(Me.TxDescrp)
        Me.Controls.Add(Me.BsLabel3)
        Me.Controls.Add(Me.TxPatient)
        Me.Controls.Add(Me.BsLabel2)
        Me.Controls.Add(Me.LbVisited)
        Me.Controls.Add(Me.ChDisable)
        Me.Controls.Add(Me.CmMaxVisits)
        Me.Controls.Add(Me.TxMaxDate)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.TxCode)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrPriorAutEdit"
        Me.Text = "Prior Authorization"
        Me.Controls.SetChildIndex(Me.SpBox1, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.TxCode, 0)
        Me.Controls.SetChildIndex(Me.BsLabel1, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.TxMaxDate, 0)
        Me.Controls.SetChildIndex(Me.CmMaxVisits, 0)
        Me.Controls.SetChildIndex(Me.ChDisable, 0)
        Me.Controls.SetChildIndex(Me.LbVisited, 0)
        Me.Controls.SetChildIndex(Me.BsLabel2, 0)
        Me.Controls.SetChildIndex(Me.TxPatient, 0)
        Me.Controls.SetChildIndex(Me.BsLabel3, 0)
        Me.Controls.SetChildIndex(Me.TxDescrp, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxDescrp As RalmeVio.bsTextbox
    Friend WithEvents BsLabel3 As RalmeVio.BsLabel

End Class
