Imports RalmeVio.bsMask
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRptSchedGetProv
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents RbDay As System.Windows.Forms.RadioButton
    Friend WithEvents RbWeek As System.Windows.Forms.RadioButton
    Friend WithEvents TxDate As bsDateTextBox
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents BtOk As bsBtOk
    Friend WithEvents SpBox1 As spBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmProvider As spCmbProvider
    Friend WithEvents ChConsolidate As System.Windows.Forms.CheckBox
    Friend WithEvents ChLandScape As System.Windows.Forms.CheckBox
    Friend WithEvents CmWeek As System.Windows.Forms.ComboBox
    Friend WithEvents LbVisitType As System.Windows.Forms.Label
    Friend WithEvents CmVisitType As System.Windows.Forms.ComboBox
    Friend WithEvents LbPhone As System.Windows.Forms.Label
    Friend WithEvents RbPhoneHome As System.Windows.Forms.RadioButton
    Friend WithEvents RbPhoneCell As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRptSchedGetProv))
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.BtOk = New RalmeVio.bsBtOk()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmWeek = New System.Windows.Forms.ComboBox()
        Me.RbDay = New System.Windows.Forms.RadioButton()
        Me.RbWeek = New System.Windows.Forms.RadioButton()
        Me.TxDate = New RalmeVio.bsMask.bsDateTextBox()
        Me.CmProvider = New RalmeVio.spCmbProvider()
        Me.ChConsolidate = New System.Windows.Forms.CheckBox()
        Me.ChLandScape = New System.Windows.Forms.CheckBox()
        Me.LbVisitType = New System.Windows.Forms.Label()
        Me.CmVisitType = New System.Windows.Forms.ComboBox()
        Me.LbPhone = New System.Windows.Forms.Label()
        Me.RbPhoneHome = New System.Windows.Forms.RadioButton()
        Me.RbPhoneCell = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(215, 199)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 91
        Me.BtCancel.Tag = "91"
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtOk
        '
        Me.BtOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOk.Hint = ""
        Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk.Location = New System.Drawing.Point(120, 199)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(90, 25)
        Me.BtOk.TabIndex = 90
        Me.BtOk.Tag = "90"
        Me.BtOk.Text = "&OK"
        Me.BtOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(300, 188)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Select Provider:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmWeek
        '
        Me.CmWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmWeek.Location = New System.Drawing.Point(120, 50)
        Me.CmWeek.Name = "CmWeek"
        Me.CmWeek.Size = New System.Drawing.Size(120, 21)
        Me.CmWeek.TabIndex = 3
        '
        'RbDay
        '
        Me.RbDay.Location = New System.Drawing.Point(15, 20)
        Me.RbDay.Name = "RbDay"
        Me.RbDay.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RbDay.Size = New System.Drawing.Size(95, 17)
        Me.RbDay.TabIndex = 95
        Me.RbDay.TabStop = True
        Me.RbDay.Text = "Select &Day"
        Me.RbDay.UseVisualStyleBackColor = True
        '
        'RbWeek
        '
        Me.RbWeek.Location = New System.Drawing.Point(15, 50)
        Me.RbWeek.Name = "RbWeek"
        Me.RbWeek.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RbWeek.Size = New System.Drawing.Size(95, 17)
        Me.RbWeek.TabIndex = 2
        Me.RbWeek.TabStop = True
        Me.RbWeek.Text = "Select &Week"
        Me.RbWeek.UseVisualStyleBackColor = True
        '
        'TxDate
        '
        Me.TxDate.ExcludeMaskFromValue = False
        Me.TxDate.IsGreenEmptyAlways = False
        Me.TxDate.IsMandatory = False
        Me.TxDate.Location = New System.Drawing.Point(120, 20)
        Me.TxDate.Name = "TxDate"
        Me.TxDate.Size = New System.Drawing.Size(75, 20)
        Me.TxDate.TabIndex = 1
        Me.TxDate.Text = "02/08/2006"
        Me.TxDate.Value = New Date(2006, 2, 8, 17, 29, 38, 468)
        '
        'CmProvider
        '
        Me.CmProvider.AllowAddItem = False
        Me.CmProvider.AllowAllProviders = True
        Me.CmProvider.AllowDrop = True
        Me.CmProvider.AllowEditItem = False
        Me.CmProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProvider.IntegralHeight = False
        Me.CmProvider.IsGreenEmptyAlways = False
        Me.CmProvider.IsMandatory = False
        Me.CmProvider.Location = New System.Drawing.Point(120, 80)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(175, 21)
        Me.CmProvider.TabIndex = 5
        '
        'ChConsolidate
        '
        Me.ChConsolidate.AutoSize = True
        Me.ChConsolidate.Location = New System.Drawing.Point(161, 163)
        Me.ChConsolidate.Name = "ChConsolidate"
        Me.ChConsolidate.Size = New System.Drawing.Size(131, 17)
        Me.ChConsolidate.TabIndex = 96
        Me.ChConsolidate.Text = "Consolidate  Providers"
        Me.ChConsolidate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChLandScape
        '
        Me.ChLandScape.AutoSize = True
        Me.ChLandScape.Location = New System.Drawing.Point(29, 163)
        Me.ChLandScape.Name = "ChLandScape"
        Me.ChLandScape.Size = New System.Drawing.Size(81, 17)
        Me.ChLandScape.TabIndex = 97
        Me.ChLandScape.Text = "LandScape"
        Me.ChLandScape.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbVisitType
        '
        Me.LbVisitType.Location = New System.Drawing.Point(25, 108)
        Me.LbVisitType.Name = "LbVisitType"
        Me.LbVisitType.Size = New System.Drawing.Size(85, 20)
        Me.LbVisitType.TabIndex = 98
        Me.LbVisitType.Text = "Visit Type:"
        Me.LbVisitType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmVisitType
        '
        Me.CmVisitType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmVisitType.Items.AddRange(New Object() {"All", "Office", "Telehealth"})
        Me.CmVisitType.Location = New System.Drawing.Point(120, 108)
        Me.CmVisitType.Name = "CmVisitType"
        Me.CmVisitType.Size = New System.Drawing.Size(120, 21)
        Me.CmVisitType.TabIndex = 99
        '
        'LbPhone
        '
        Me.LbPhone.Location = New System.Drawing.Point(25, 137)
        Me.LbPhone.Name = "LbPhone"
        Me.LbPhone.Size = New System.Drawing.Size(85, 20)
        Me.LbPhone.TabIndex = 100
        Me.LbPhone.Text = "Print Phone:"
        Me.LbPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RbPhoneHome
        '
        Me.RbPhoneHome.AutoSize = True
        Me.RbPhoneHome.Location = New System.Drawing.Point(120, 139)
        Me.RbPhoneHome.Name = "RbPhoneHome"
        Me.RbPhoneHome.Size = New System.Drawing.Size(53, 17)
        Me.RbPhoneHome.TabIndex = 101
        Me.RbPhoneHome.TabStop = True
        Me.RbPhoneHome.Text = "Home"
        Me.RbPhoneHome.UseVisualStyleBackColor = True
        '
        'RbPhoneCell
        '
        Me.RbPhoneCell.AutoSize = True
        Me.RbPhoneCell.Location = New System.Drawing.Point(181, 139)
        Me.RbPhoneCell.Name = "RbPhoneCell"
        Me.RbPhoneCell.Size = New System.Drawing.Size(42, 17)
        Me.RbPhoneCell.TabIndex = 102
        Me.RbPhoneCell.TabStop = True
        Me.RbPhoneCell.Text = "Cell"
        Me.RbPhoneCell.UseVisualStyleBackColor = True
        '
        'FrRptSchedGetProv
        '
        Me.AcceptButton = Me.BtOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(310, 230)
        Me.Controls.Add(Me.RbPhoneCell)
        Me.Controls.Add(Me.RbPhoneHome)
        Me.Controls.Add(Me.LbPhone)
        Me.Controls.Add(Me.CmVisitType)
        Me.Controls.Add(Me.LbVisitType)
        Me.Controls.Add(Me.ChLandScape)
        Me.Controls.Add(Me.ChConsolidate)
        Me.Controls.Add(Me.CmProvider)
        Me.Controls.Add(Me.TxDate)
        Me.Controls.Add(Me.RbWeek)
        Me.Controls.Add(Me.RbDay)
        Me.Controls.Add(Me.CmWeek)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.BtOk)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrRptSchedGetProv"
        Me.Text = "Schedules report"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
