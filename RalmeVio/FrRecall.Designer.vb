<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRecall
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRecall))
    Me.BtOk = New RalmeVio.bsBtOk
    Me.BtCancel = New RalmeVio.bsBtClose
    Me.TxYearFrom = New RalmeVio.bsMask.bsDecimalTextBox
    Me.CmMonthFrom = New System.Windows.Forms.ComboBox
    Me.Bx1 = New spBox
    Me.RbTelephoneList = New RalmeVio.BsRadioButton
    Me.RbPrintLetter = New RalmeVio.BsRadioButton
    Me.TxLogo = New RalmeVio.bsTextbox
    Me.BtSelectLogo = New RalmeVio.BtZentevel
    Me.Label2 = New System.Windows.Forms.Label
    Me.LbBrowse = New System.Windows.Forms.Label
    Me.LbLogo = New System.Windows.Forms.Label
    Me.LbDear = New System.Windows.Forms.Label
    Me.Bx2 = New spBox
    Me.Grid1 = New RalmeVio.bsDataGrid
    Me.DataGridTableStyle6 = New System.Windows.Forms.DataGridTableStyle
    Me.DataGridTableStyle5 = New System.Windows.Forms.DataGridTableStyle
    Me.DataGridTableStyle4 = New System.Windows.Forms.DataGridTableStyle
    Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle
    Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle
    Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
    Me.BtCheckAll = New RalmeVio.BtReProcess
    Me.BtFind = New RalmeVio.bsBtFind
    Me.Label6 = New System.Windows.Forms.Label
    Me.LbPrintOptions = New System.Windows.Forms.Label
    Me.BtViewPatient = New RalmeVio.BtSmPatient
    Me.TxPatients = New RalmeVio.bsMask.bsDecimalTextBox
    Me.TxDearText = New RalmeVio.bsRichTextBox
    Me.RbLastVisit = New RalmeVio.BsRadioButton
    Me.RbRecall = New RalmeVio.BsRadioButton
    Me.LbTo = New RalmeVio.BsLabel
    Me.LbFrom = New RalmeVio.BsLabel
    Me.TxTo = New RalmeVio.bsMask.bsDateTextBox
    Me.TxFrom = New RalmeVio.bsMask.bsDateTextBox
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'BtOk
    '
    Me.BtOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtOk.Hint = ""
    Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtOk.Location = New System.Drawing.Point(390, 520)
    Me.BtOk.Name = "BtOk"
    Me.BtOk.Size = New System.Drawing.Size(90, 25)
    Me.BtOk.TabIndex = 91
    Me.BtOk.Text = "&OK"
    Me.BtOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'BtCancel
    '
    Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.BtCancel.Hint = ""
    Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtCancel.Location = New System.Drawing.Point(480, 520)
    Me.BtCancel.Name = "BtCancel"
    Me.BtCancel.Size = New System.Drawing.Size(90, 25)
    Me.BtCancel.TabIndex = 92
    Me.BtCancel.Text = "&Close"
    Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'TxYearFrom
    '
    Me.TxYearFrom.ExcludeMaskFromValue = False
    Me.TxYearFrom.InputMask = "####0"
    Me.TxYearFrom.Location = New System.Drawing.Point(210, 20)
    Me.TxYearFrom.MaxLength = 4
    Me.TxYearFrom.Name = "TxYearFrom"
    Me.TxYearFrom.Size = New System.Drawing.Size(40, 20)
    Me.TxYearFrom.TabIndex = 3
    Me.TxYearFrom.Text = "    0"
    Me.TxYearFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TxYearFrom.Value = New Decimal(New Integer() {0, 0, 0, 0})
    '
    'CmMonthFrom
    '
    Me.CmMonthFrom.Location = New System.Drawing.Point(160, 20)
    Me.CmMonthFrom.Name = "CmMonthFrom"
    Me.CmMonthFrom.Size = New System.Drawing.Size(40, 21)
    Me.CmMonthFrom.TabIndex = 2
    '
    'Bx1
    '
    Me.Bx1.Location = New System.Drawing.Point(5, 10)
    Me.Bx1.Name = "Bx1"
    Me.Bx1.Size = New System.Drawing.Size(565, 285)
    Me.Bx1.TabIndex = 0
    Me.Bx1.TabStop = False
    '
    'RbTelephoneList
    '
    Me.RbTelephoneList.AutoCheck = False
    Me.RbTelephoneList.AutoSize = True
    Me.RbTelephoneList.Location = New System.Drawing.Point(15, 320)
    Me.RbTelephoneList.Name = "RbTelephoneList"
    Me.RbTelephoneList.Size = New System.Drawing.Size(94, 17)
    Me.RbTelephoneList.TabIndex = 11
    Me.RbTelephoneList.TabStop = True
    Me.RbTelephoneList.Text = "&Telephone List"
    Me.RbTelephoneList.UseVisualStyleBackColor = True
    '
    'RbPrintLetter
    '
    Me.RbPrintLetter.AutoCheck = False
    Me.RbPrintLetter.AutoSize = True
    Me.RbPrintLetter.Location = New System.Drawing.Point(15, 340)
    Me.RbPrintLetter.Name = "RbPrintLetter"
    Me.RbPrintLetter.Size = New System.Drawing.Size(79, 17)
    Me.RbPrintLetter.TabIndex = 12
    Me.RbPrintLetter.TabStop = True
    Me.RbPrintLetter.Text = "Print &Letter"
    Me.RbPrintLetter.UseVisualStyleBackColor = True
    '
    'TxLogo
    '
    Me.TxLogo.BackColor = System.Drawing.SystemColors.Window
    Me.TxLogo.CausesValidation = False
    Me.TxLogo.DataType = RalmeVio.bsTextbox.FieldDataType.AnyChar
    Me.TxLogo.IsGreenEmptyAlways = False
    Me.TxLogo.IsMandatory = False
    Me.TxLogo.Location = New System.Drawing.Point(100, 360)
    Me.TxLogo.Name = "TxLogo"
    Me.TxLogo.Size = New System.Drawing.Size(435, 20)
    Me.TxLogo.TabIndex = 13
    '
    'BtSelectLogo
    '
    Me.BtSelectLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtSelectLogo.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtSelectLogo.Hint = ""
    Me.BtSelectLogo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtSelectLogo.Location = New System.Drawing.Point(540, 360)
    Me.BtSelectLogo.Name = "BtSelectLogo"
    Me.BtSelectLogo.Size = New System.Drawing.Size(25, 23)
    Me.BtSelectLogo.TabIndex = 14
    Me.BtSelectLogo.Text = "..."
    Me.BtSelectLogo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(115, 25)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(37, 13)
    Me.Label2.TabIndex = 0
    Me.Label2.Text = "Month"
    '
    'LbBrowse
    '
    Me.LbBrowse.AutoSize = True
    Me.LbBrowse.Location = New System.Drawing.Point(55, 365)
    Me.LbBrowse.Name = "LbBrowse"
    Me.LbBrowse.Size = New System.Drawing.Size(42, 13)
    Me.LbBrowse.TabIndex = 0
    Me.LbBrowse.Text = "Browse"
    '
    'LbLogo
    '
    Me.LbLogo.AutoSize = True
    Me.LbLogo.Location = New System.Drawing.Point(15, 365)
    Me.LbLogo.Name = "LbLogo"
    Me.LbLogo.Size = New System.Drawing.Size(34, 13)
    Me.LbLogo.TabIndex = 0
    Me.LbLogo.Text = "Logo:"
    '
    'LbDear
    '
    Me.LbDear.AutoSize = True
    Me.LbDear.Location = New System.Drawing.Point(10, 390)
    Me.LbDear.Name = "LbDear"
    Me.LbDear.Size = New System.Drawing.Size(149, 13)
    Me.LbDear.TabIndex = 0
    Me.LbDear.Text = "Dear <Firstname Lastname>,"
    '
    'Bx2
    '
    Me.Bx2.Location = New System.Drawing.Point(5, 310)
    Me.Bx2.Name = "Bx2"
    Me.Bx2.Size = New System.Drawing.Size(565, 205)
    Me.Bx2.TabIndex = 0
    Me.Bx2.TabStop = False
    '
    'Grid1
    '
    Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
    Me.Grid1.CaptionVisible = False
    Me.Grid1.DataMember = ""
    Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.Grid1.Location = New System.Drawing.Point(10, 75)
    Me.Grid1.Name = "Grid1"
    Me.Grid1.ReadOnly = True
    Me.Grid1.Size = New System.Drawing.Size(555, 185)
    Me.Grid1.TabIndex = 8
    Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle6, Me.DataGridTableStyle5, Me.DataGridTableStyle4, Me.DataGridTableStyle3, Me.DataGridTableStyle2, Me.DataGridTableStyle1})
    Me.Grid1.TopRowIndex = -1
    '
    'DataGridTableStyle6
    '
    Me.DataGridTableStyle6.DataGrid = Me.Grid1
    Me.DataGridTableStyle6.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGridTableStyle6.RowHeadersVisible = False
    '
    'DataGridTableStyle5
    '
    Me.DataGridTableStyle5.DataGrid = Me.Grid1
    Me.DataGridTableStyle5.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGridTableStyle5.RowHeadersVisible = False
    '
    'DataGridTableStyle4
    '
    Me.DataGridTableStyle4.DataGrid = Me.Grid1
    Me.DataGridTableStyle4.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGridTableStyle4.RowHeadersVisible = False
    '
    'DataGridTableStyle3
    '
    Me.DataGridTableStyle3.DataGrid = Me.Grid1
    Me.DataGridTableStyle3.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGridTableStyle3.RowHeadersVisible = False
    '
    'DataGridTableStyle2
    '
    Me.DataGridTableStyle2.DataGrid = Me.Grid1
    Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGridTableStyle2.RowHeadersVisible = False
    '
    'DataGridTableStyle1
    '
    Me.DataGridTableStyle1.DataGrid = Me.Grid1
    Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGridTableStyle1.RowHeadersVisible = False
    '
    'BtCheckAll
    '
    Me.BtCheckAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtCheckAll.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtCheckAll.Hint = ""
    Me.BtCheckAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtCheckAll.Location = New System.Drawing.Point(10, 265)
    Me.BtCheckAll.Name = "BtCheckAll"
    Me.BtCheckAll.Size = New System.Drawing.Size(96, 25)
    Me.BtCheckAll.TabIndex = 9
    Me.BtCheckAll.Text = "Check &All"
    Me.BtCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'BtFind
    '
    Me.BtFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtFind.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtFind.Hint = ""
    Me.BtFind.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtFind.Location = New System.Drawing.Point(470, 45)
    Me.BtFind.Name = "BtFind"
    Me.BtFind.Size = New System.Drawing.Size(90, 25)
    Me.BtFind.TabIndex = 7
    Me.BtFind.Text = "&Find"
    Me.BtFind.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.Label6.Location = New System.Drawing.Point(15, 5)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(53, 13)
    Me.Label6.TabIndex = 0
    Me.Label6.Text = "Patients"
    '
    'LbPrintOptions
    '
    Me.LbPrintOptions.AutoSize = True
    Me.LbPrintOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.LbPrintOptions.Location = New System.Drawing.Point(15, 305)
    Me.LbPrintOptions.Name = "LbPrintOptions"
    Me.LbPrintOptions.Size = New System.Drawing.Size(80, 13)
    Me.LbPrintOptions.TabIndex = 0
    Me.LbPrintOptions.Text = "Print Options"
    '
    'BtViewPatient
    '
    Me.BtViewPatient.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
    Me.BtViewPatient.DialogResult = System.Windows.Forms.DialogResult.None
    Me.BtViewPatient.Hint = ""
    Me.BtViewPatient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtViewPatient.Location = New System.Drawing.Point(110, 265)
    Me.BtViewPatient.Name = "BtViewPatient"
    Me.BtViewPatient.Size = New System.Drawing.Size(100, 25)
    Me.BtViewPatient.TabIndex = 10
    Me.BtViewPatient.Text = "View Patient"
    Me.BtViewPatient.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'TxPatients
    '
    Me.TxPatients.ExcludeMaskFromValue = False
    Me.TxPatients.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
    Me.TxPatients.InputMask = "####0"
    Me.TxPatients.Location = New System.Drawing.Point(500, 270)
    Me.TxPatients.MaxLength = 4
    Me.TxPatients.Name = "TxPatients"
    Me.TxPatients.ReadOnly = True
    Me.TxPatients.Size = New System.Drawing.Size(60, 20)
    Me.TxPatients.TabIndex = 0
    Me.TxPatients.TabStop = False
    Me.TxPatients.Text = "    0"
    Me.TxPatients.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.TxPatients.Value = New Decimal(New Integer() {0, 0, 0, 0})
    '
    'TxDearText
    '
    Me.TxDearText.AcceptsTab = True
    Me.TxDearText.BackColor = System.Drawing.SystemColors.Window
    Me.TxDearText.CausesValidation = False
    Me.TxDearText.DataType = RalmeVio.bsRichTextBox.FieldDataType.AnyChar
    Me.TxDearText.Location = New System.Drawing.Point(10, 405)
    Me.TxDearText.MaxLength = 20000
    Me.TxDearText.Name = "TxDearText"
    Me.TxDearText.Size = New System.Drawing.Size(550, 100)
    Me.TxDearText.TabIndex = 15
    Me.TxDearText.Text = ""
    Me.TxDearText.WordWrap = False
    '
    'RbLastVisit
    '
    Me.RbLastVisit.AutoCheck = False
    Me.RbLastVisit.AutoSize = True
    Me.RbLastVisit.Location = New System.Drawing.Point(15, 23)
    Me.RbLastVisit.Name = "RbLastVisit"
    Me.RbLastVisit.Size = New System.Drawing.Size(71, 17)
    Me.RbLastVisit.TabIndex = 1
    Me.RbLastVisit.TabStop = True
    Me.RbLastVisit.Text = "&Last Visit:"
    Me.RbLastVisit.UseVisualStyleBackColor = True
    '
    'RbRecall
    '
    Me.RbRecall.AutoCheck = False
    Me.RbRecall.AutoSize = True
    Me.RbRecall.Location = New System.Drawing.Point(15, 48)
    Me.RbRecall.Name = "RbRecall"
    Me.RbRecall.Size = New System.Drawing.Size(98, 17)
    Me.RbRecall.TabIndex = 4
    Me.RbRecall.TabStop = True
    Me.RbRecall.Text = "By &Recall Date:"
    Me.RbRecall.UseVisualStyleBackColor = True
    '
    'LbTo
    '
    Me.LbTo.Location = New System.Drawing.Point(235, 46)
    Me.LbTo.Name = "LbTo"
    Me.LbTo.Size = New System.Drawing.Size(24, 20)
    Me.LbTo.TabIndex = 0
    Me.LbTo.Text = "To"
    Me.LbTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'LbFrom
    '
    Me.LbFrom.Location = New System.Drawing.Point(120, 46)
    Me.LbFrom.Name = "LbFrom"
    Me.LbFrom.Size = New System.Drawing.Size(35, 20)
    Me.LbFrom.TabIndex = 0
    Me.LbFrom.Text = "From"
    Me.LbFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'TxTo
    '
    Me.TxTo.BackColor = System.Drawing.SystemColors.HighlightText
    Me.TxTo.ExcludeMaskFromValue = False
    Me.TxTo.IsGreenEmptyAlways = False
    Me.TxTo.IsMandatory = False
    Me.TxTo.Location = New System.Drawing.Point(260, 45)
    Me.TxTo.Name = "TxTo"
    Me.TxTo.Size = New System.Drawing.Size(70, 20)
    Me.TxTo.TabIndex = 6
    Me.TxTo.Text = "07/08/2004"
    Me.TxTo.Value = New Date(2004, 7, 8, 19, 59, 20, 421)
    '
    'TxFrom
    '
    Me.TxFrom.BackColor = System.Drawing.SystemColors.HighlightText
    Me.TxFrom.ExcludeMaskFromValue = False
    Me.TxFrom.IsGreenEmptyAlways = False
    Me.TxFrom.IsMandatory = False
    Me.TxFrom.Location = New System.Drawing.Point(160, 45)
    Me.TxFrom.Name = "TxFrom"
    Me.TxFrom.Size = New System.Drawing.Size(70, 20)
    Me.TxFrom.TabIndex = 5
    Me.TxFrom.Text = "07/08/2004"
    Me.TxFrom.Value = New Date(2004, 7, 8, 19, 59, 13, 546)
    '
    'FrRecall
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.BtCancel
    Me.ClientSize = New System.Drawing.Size(575, 549)
    Me.Controls.Add(Me.LbTo)
    Me.Controls.Add(Me.LbFrom)
    Me.Controls.Add(Me.TxTo)
    Me.Controls.Add(Me.TxFrom)
    Me.Controls.Add(Me.RbRecall)
    Me.Controls.Add(Me.RbLastVisit)
    Me.Controls.Add(Me.TxDearText)
    Me.Controls.Add(Me.TxPatients)
    Me.Controls.Add(Me.BtViewPatient)
    Me.Controls.Add(Me.LbPrintOptions)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.BtFind)
    Me.Controls.Add(Me.BtCheckAll)
    Me.Controls.Add(Me.Grid1)
    Me.Controls.Add(Me.LbDear)
    Me.Controls.Add(Me.LbLogo)
    Me.Controls.Add(Me.LbBrowse)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.BtSelectLogo)
    Me.Controls.Add(Me.TxLogo)
    Me.Controls.Add(Me.RbPrintLetter)
    Me.Controls.Add(Me.RbTelephoneList)
    Me.Controls.Add(Me.TxYearFrom)
    Me.Controls.Add(Me.CmMonthFrom)
    Me.Controls.Add(Me.BtCancel)
    Me.Controls.Add(Me.BtOk)
    Me.Controls.Add(Me.Bx1)
    Me.Controls.Add(Me.Bx2)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "FrRecall"
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents BtOk As bsBtOk
  Friend WithEvents BtCancel As bsBtClose
  Friend WithEvents TxYearFrom As bsMask.bsDecimalTextBox
  Friend WithEvents CmMonthFrom As System.Windows.Forms.ComboBox
  Friend WithEvents Bx1 As spBox
  Friend WithEvents RbTelephoneList As BsRadioButton
  Friend WithEvents RbPrintLetter As BsRadioButton
  Friend WithEvents TxLogo As bsTextbox
  Friend WithEvents BtSelectLogo As BtZentevel
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents LbBrowse As System.Windows.Forms.Label
  Friend WithEvents LbLogo As System.Windows.Forms.Label
  Friend WithEvents LbDear As System.Windows.Forms.Label
  Friend WithEvents Bx2 As spBox
  Friend WithEvents Grid1 As bsDataGrid
  Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents BtCheckAll As BtReProcess
  Friend WithEvents BtFind As bsBtFind
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents LbPrintOptions As System.Windows.Forms.Label
  Friend WithEvents BtViewPatient As BtSmPatient
  Friend WithEvents TxPatients As bsMask.bsDecimalTextBox
  Friend WithEvents TxDearText As bsRichTextBox
  Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle4 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents RbLastVisit As BsRadioButton
  Friend WithEvents RbRecall As BsRadioButton
  Friend WithEvents LbTo As BsLabel
  Friend WithEvents LbFrom As BsLabel
  Friend WithEvents TxTo As bsMask.bsDateTextBox
  Friend WithEvents TxFrom As bsMask.bsDateTextBox
  Friend WithEvents DataGridTableStyle5 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle6 As System.Windows.Forms.DataGridTableStyle
End Class
