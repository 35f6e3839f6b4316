Partial Class FrSchProviderEdit
    Inherits bsFormRf

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrSchProviderEdit))
        Me.BtCancel = New RalmeVio.bsBtCancel
        Me.BtSave = New RalmeVio.bsBtSave
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxPAN = New RalmeVio.spLookUpPatientControl
        Me.RbPatient = New System.Windows.Forms.RadioButton
        Me.RbNewPatient = New System.Windows.Forms.RadioButton
        Me.BtDelete = New RalmeVio.bsBtDelete
        Me.TxLastName = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxFirstName = New System.Windows.Forms.TextBox
        Me.TxNewPatPhone = New RalmeVio.bsMask.bsTxPhone
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.TxPatPhone = New RalmeVio.bsMask.bsTxPhone
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxPatWorkPhone = New RalmeVio.bsMask.bsTxPhone
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxPatCoPay = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.CmTimeFr = New RalmeVio.CmTime
        Me.CmTimeTo = New RalmeVio.CmTime
        Me.TxNotes = New System.Windows.Forms.TextBox
        Me.LbNotes = New System.Windows.Forms.Label
        Me.BtRecurrence = New RalmeVio.bsBtRecurrence
        Me.BtRepProcedures = New RalmeVio.bsBtRepProc
        Me.ChVisited = New RalmeVio.BsCheckBox
        Me.BtAddClaim = New RalmeVio.bsBtClaimsClosed
        Me.BtSmPatient = New RalmeVio.BtSmPatient
        Me.BtNotes = New RalmeVio.bsBtTbNotes
        Me.CmColor = New RalmeVio.spCmbColor
        Me.Label2 = New System.Windows.Forms.Label
        Me.BtRptSuperBill = New RalmeVio.BtPrint
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxBalance = New RalmeVio.bsTextbox
        Me.BtSmallCalendar = New RalmeVio.BtZentevel
        Me.LbDayOfWeek = New System.Windows.Forms.Label
        Me.BtPrevDay = New RalmeVio.BtZentevel
        Me.BtNextDay = New RalmeVio.BtZentevel
        Me.BsTabControl1 = New RalmeVio.bsTabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.BsGroupBox2 = New RalmeVio.BsGroupBox
        Me.BtCopayCollect = New RalmeVio.bsBtCopy
        Me.BtAddNewPatient = New RalmeVio.bsBtAdd
        Me.BsLabel15 = New RalmeVio.BsLabel
        Me.TxDeductible = New RalmeVio.bsTextbox
        Me.TxDOB = New RalmeVio.bsMask.bsDateTextBox
        Me.LbDOB = New RalmeVio.BsLabel
        Me.BsLabel1 = New RalmeVio.BsLabel
        Me.LbPatNotes = New RalmeVio.BsLabel
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox
        Me.BtToDoList = New RalmeVio.bsBtToDoList(Me.components)
        Me.BtPrint = New RalmeVio.BtPrint
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TxDetails = New RalmeVio.bsRichTextBox
        Me.BsTabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.BsGroupBox2.SuspendLayout()
        Me.BsGroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(505, 539)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 91
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(410, 539)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 90
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Assigned from:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(186, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "to:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxPAN
        '
        Me.TxPAN.FullName = ""
        Me.TxPAN.ID = CType(0, Long)
        Me.TxPAN.IsReadOnly = False
        Me.TxPAN.Location = New System.Drawing.Point(128, 29)
        Me.TxPAN.Name = "TxPAN"
        Me.TxPAN.Size = New System.Drawing.Size(200, 20)
        Me.TxPAN.TabIndex = 1
        '
        'RbPatient
        '
        Me.RbPatient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbPatient.Location = New System.Drawing.Point(9, 29)
        Me.RbPatient.Name = "RbPatient"
        Me.RbPatient.Size = New System.Drawing.Size(113, 20)
        Me.RbPatient.TabIndex = 95
        Me.RbPatient.Text = "Existing &Patient"
        '
        'RbNewPatient
        '
        Me.RbNewPatient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RbNewPatient.Location = New System.Drawing.Point(9, 177)
        Me.RbNewPatient.Name = "RbNewPatient"
        Me.RbNewPatient.Size = New System.Drawing.Size(114, 20)
        Me.RbNewPatient.TabIndex = 96
        Me.RbNewPatient.Text = "&New Patient"
        '
        'BtDelete
        '
        Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDelete.Hint = ""
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(12, 539)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(90, 25)
        Me.BtDelete.TabIndex = 92
        Me.BtDelete.Text = "&Delete"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxLastName
        '
        Me.TxLastName.Location = New System.Drawing.Point(128, 197)
        Me.TxLastName.MaxLength = 18
        Me.TxLastName.Name = "TxLastName"
        Me.TxLastName.Size = New System.Drawing.Size(140, 20)
        Me.TxLastName.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(48, 197)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 20)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Last Name:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxFirstName
        '
        Me.TxFirstName.Location = New System.Drawing.Point(128, 222)
        Me.TxFirstName.MaxLength = 15
        Me.TxFirstName.Name = "TxFirstName"
        Me.TxFirstName.Size = New System.Drawing.Size(120, 20)
        Me.TxFirstName.TabIndex = 6
        '
        'TxNewPatPhone
        '
        Me.TxNewPatPhone.ExcludeMaskFromValue = False
        Me.TxNewPatPhone.Location = New System.Drawing.Point(128, 247)
        Me.TxNewPatPhone.Name = "TxNewPatPhone"
        Me.TxNewPatPhone.Size = New System.Drawing.Size(85, 20)
        Me.TxNewPatPhone.TabIndex = 7
        Me.TxNewPatPhone.Text = "(   )    -    "
        Me.TxNewPatPhone.Value = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(48, 222)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(75, 20)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "First Name:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(23, 247)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 20)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Contact phone:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxPatPhone
        '
        Me.TxPatPhone.ExcludeMaskFromValue = False
        Me.TxPatPhone.Location = New System.Drawing.Point(128, 54)
        Me.TxPatPhone.MaxLength = 30
        Me.TxPatPhone.Name = "TxPatPhone"
        Me.TxPatPhone.ReadOnly = True
        Me.TxPatPhone.Size = New System.Drawing.Size(85, 20)
        Me.TxPatPhone.TabIndex = 0
        Me.TxPatPhone.TabStop = False
        Me.TxPatPhone.Text = "(   )    -    "
        Me.TxPatPhone.Value = ""
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(23, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Phone:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxPatWorkPhone
        '
        Me.TxPatWorkPhone.ExcludeMaskFromValue = False
        Me.TxPatWorkPhone.Location = New System.Drawing.Point(338, 54)
        Me.TxPatWorkPhone.Name = "TxPatWorkPhone"
        Me.TxPatWorkPhone.ReadOnly = True
        Me.TxPatWorkPhone.Size = New System.Drawing.Size(85, 20)
        Me.TxPatWorkPhone.TabIndex = 0
        Me.TxPatWorkPhone.TabStop = False
        Me.TxPatWorkPhone.Text = "(   )    -    "
        Me.TxPatWorkPhone.Value = ""
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(233, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Work phone:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxPatCoPay
        '
        Me.TxPatCoPay.Location = New System.Drawing.Point(128, 106)
        Me.TxPatCoPay.Name = "TxPatCoPay"
        Me.TxPatCoPay.ReadOnly = True
        Me.TxPatCoPay.Size = New System.Drawing.Size(85, 20)
        Me.TxPatCoPay.TabIndex = 0
        Me.TxPatCoPay.TabStop = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(48, 106)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 20)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Co-Pay:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmTimeFr
        '
        Me.CmTimeFr.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmTimeFr.FormattingEnabled = True
        Me.CmTimeFr.Location = New System.Drawing.Point(106, 112)
        Me.CmTimeFr.Name = "CmTimeFr"
        Me.CmTimeFr.ReadOnlyAndDisabled = False
        Me.CmTimeFr.Size = New System.Drawing.Size(80, 21)
        Me.CmTimeFr.TabIndex = 12
        '
        'CmTimeTo
        '
        Me.CmTimeTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmTimeTo.FormattingEnabled = True
        Me.CmTimeTo.Location = New System.Drawing.Point(211, 112)
        Me.CmTimeTo.Name = "CmTimeTo"
        Me.CmTimeTo.ReadOnlyAndDisabled = False
        Me.CmTimeTo.Size = New System.Drawing.Size(80, 21)
        Me.CmTimeTo.TabIndex = 13
        '
        'TxNotes
        '
        Me.TxNotes.Location = New System.Drawing.Point(106, 18)
        Me.TxNotes.MaxLength = 29
        Me.TxNotes.Name = "TxNotes"
        Me.TxNotes.Size = New System.Drawing.Size(179, 20)
        Me.TxNotes.TabIndex = 11
        '
        'LbNotes
        '
        Me.LbNotes.Location = New System.Drawing.Point(26, 18)
        Me.LbNotes.Name = "LbNotes"
        Me.LbNotes.Size = New System.Drawing.Size(75, 20)
        Me.LbNotes.TabIndex = 0
        Me.LbNotes.Text = "Quick Notes:"
        Me.LbNotes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtRecurrence
        '
        Me.BtRecurrence.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtRecurrence.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRecurrence.Hint = ""
        Me.BtRecurrence.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRecurrence.Location = New System.Drawing.Point(108, 539)
        Me.BtRecurrence.Name = "BtRecurrence"
        Me.BtRecurrence.Size = New System.Drawing.Size(105, 25)
        Me.BtRecurrence.TabIndex = 4
        Me.BtRecurrence.Text = "R&ecurrence"
        Me.BtRecurrence.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtRepProcedures
        '
        Me.BtRepProcedures.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtRepProcedures.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRepProcedures.Hint = ""
        Me.BtRepProcedures.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRepProcedures.Location = New System.Drawing.Point(376, 37)
        Me.BtRepProcedures.Name = "BtRepProcedures"
        Me.BtRepProcedures.Size = New System.Drawing.Size(109, 25)
        Me.BtRepProcedures.TabIndex = 16
        Me.BtRepProcedures.Text = "&Repeat Claim"
        Me.BtRepProcedures.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChVisited
        '
        Me.ChVisited.AutoSize = True
        Me.ChVisited.Location = New System.Drawing.Point(106, 147)
        Me.ChVisited.Name = "ChVisited"
        Me.ChVisited.Size = New System.Drawing.Size(97, 17)
        Me.ChVisited.TabIndex = 14
        Me.ChVisited.Text = "&Visit completed"
        Me.ChVisited.UseVisualStyleBackColor = True
        '
        'BtAddClaim
        '
        Me.BtAddClaim.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAddClaim.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAddClaim.Hint = ""
        Me.BtAddClaim.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAddClaim.Location = New System.Drawing.Point(376, 11)
        Me.BtAddClaim.Name = "BtAddClaim"
        Me.BtAddClaim.Size = New System.Drawing.Size(109, 25)
        Me.BtAddClaim.TabIndex = 15
        Me.BtAddClaim.Text = "Add Claim"
        Me.BtAddClaim.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSmPatient
        '
        Me.BtSmPatient.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSmPatient.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSmPatient.Hint = ""
        Me.BtSmPatient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSmPatient.Location = New System.Drawing.Point(333, 29)
        Me.BtSmPatient.Name = "BtSmPatient"
        Me.BtSmPatient.Size = New System.Drawing.Size(20, 20)
        Me.BtSmPatient.TabIndex = 2
        Me.BtSmPatient.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtNotes
        '
        Me.BtNotes.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtNotes.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtNotes.Hint = ""
        Me.BtNotes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtNotes.Location = New System.Drawing.Point(376, 63)
        Me.BtNotes.Name = "BtNotes"
        Me.BtNotes.Size = New System.Drawing.Size(109, 25)
        Me.BtNotes.TabIndex = 17
        Me.BtNotes.Text = "&Notes"
        Me.BtNotes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmColor
        '
        Me.CmColor.AllowDrop = True
        Me.CmColor.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmColor.DropDownWidth = 150
        Me.CmColor.IntegralHeight = False
        Me.CmColor.Location = New System.Drawing.Point(423, 29)
        Me.CmColor.Name = "CmColor"
        Me.CmColor.Size = New System.Drawing.Size(120, 21)
        Me.CmColor.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(353, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Color Code:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtRptSuperBill
        '
        Me.BtRptSuperBill.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtRptSuperBill.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRptSuperBill.Hint = ""
        Me.BtRptSuperBill.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRptSuperBill.Location = New System.Drawing.Point(376, 89)
        Me.BtRptSuperBill.Name = "BtRptSuperBill"
        Me.BtRptSuperBill.Size = New System.Drawing.Size(109, 25)
        Me.BtRptSuperBill.TabIndex = 18
        Me.BtRptSuperBill.Text = "Super Bill"
        Me.BtRptSuperBill.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(236, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Patient Balance:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxBalance
        '
        Me.TxBalance.IsGreenEmptyAlways = False
        Me.TxBalance.IsMandatory = False
        Me.TxBalance.Location = New System.Drawing.Point(338, 106)
        Me.TxBalance.Name = "TxBalance"
        Me.TxBalance.ReadOnly = True
        Me.TxBalance.Size = New System.Drawing.Size(117, 20)
        Me.TxBalance.TabIndex = 0
        Me.TxBalance.TabStop = False
        Me.TxBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BtSmallCalendar
        '
        Me.BtSmallCalendar.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSmallCalendar.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSmallCalendar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BtSmallCalendar.Hint = ""
        Me.BtSmallCalendar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSmallCalendar.Location = New System.Drawing.Point(106, 78)
        Me.BtSmallCalendar.Name = "BtSmallCalendar"
        Me.BtSmallCalendar.Size = New System.Drawing.Size(179, 24)
        Me.BtSmallCalendar.TabIndex = 101
        Me.BtSmallCalendar.Text = "November 29, 2005"
        Me.BtSmallCalendar.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbDayOfWeek
        '
        Me.LbDayOfWeek.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbDayOfWeek.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbDayOfWeek.Location = New System.Drawing.Point(131, 46)
        Me.LbDayOfWeek.Name = "LbDayOfWeek"
        Me.LbDayOfWeek.Size = New System.Drawing.Size(130, 24)
        Me.LbDayOfWeek.TabIndex = 102
        Me.LbDayOfWeek.Text = "Monday"
        Me.LbDayOfWeek.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtPrevDay
        '
        Me.BtPrevDay.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPrevDay.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrevDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BtPrevDay.Hint = ""
        Me.BtPrevDay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrevDay.Location = New System.Drawing.Point(108, 80)
        Me.BtPrevDay.Name = "BtPrevDay"
        Me.BtPrevDay.Size = New System.Drawing.Size(20, 20)
        Me.BtPrevDay.TabIndex = 103
        Me.BtPrevDay.Text = "<"
        Me.BtPrevDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtNextDay
        '
        Me.BtNextDay.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtNextDay.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtNextDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BtNextDay.Hint = ""
        Me.BtNextDay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtNextDay.Location = New System.Drawing.Point(263, 80)
        Me.BtNextDay.Name = "BtNextDay"
        Me.BtNextDay.Size = New System.Drawing.Size(20, 20)
        Me.BtNextDay.TabIndex = 104
        Me.BtNextDay.Text = ">"
        Me.BtNextDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsTabControl1
        '
        Me.BsTabControl1.Controls.Add(Me.TabPage1)
        Me.BsTabControl1.Controls.Add(Me.TabPage2)
        Me.BsTabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.BsTabControl1.Location = New System.Drawing.Point(12, 12)
        Me.BsTabControl1.Name = "BsTabControl1"
        Me.BsTabControl1.SelectedIndex = 0
        Me.BsTabControl1.Size = New System.Drawing.Size(583, 521)
        Me.BsTabControl1.TabIndex = 105
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.BsGroupBox2)
        Me.TabPage1.Controls.Add(Me.BsGroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(575, 495)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Patient"
        '
        'BsGroupBox2
        '
        Me.BsGroupBox2.Controls.Add(Me.BtCopayCollect)
        Me.BsGroupBox2.Controls.Add(Me.BtAddNewPatient)
        Me.BsGroupBox2.Controls.Add(Me.BsLabel15)
        Me.BsGroupBox2.Controls.Add(Me.TxDeductible)
        Me.BsGroupBox2.Controls.Add(Me.TxDOB)
        Me.BsGroupBox2.Controls.Add(Me.LbDOB)
        Me.BsGroupBox2.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox2.Controls.Add(Me.RbPatient)
        Me.BsGroupBox2.Controls.Add(Me.TxPatCoPay)
        Me.BsGroupBox2.Controls.Add(Me.LbPatNotes)
        Me.BsGroupBox2.Controls.Add(Me.TxPatWorkPhone)
        Me.BsGroupBox2.Controls.Add(Me.TxBalance)
        Me.BsGroupBox2.Controls.Add(Me.TxPatPhone)
        Me.BsGroupBox2.Controls.Add(Me.TxPAN)
        Me.BsGroupBox2.Controls.Add(Me.Label3)
        Me.BsGroupBox2.Controls.Add(Me.TxNewPatPhone)
        Me.BsGroupBox2.Controls.Add(Me.TxFirstName)
        Me.BsGroupBox2.Controls.Add(Me.RbNewPatient)
        Me.BsGroupBox2.Controls.Add(Me.TxLastName)
        Me.BsGroupBox2.Controls.Add(Me.Label2)
        Me.BsGroupBox2.Controls.Add(Me.Label11)
        Me.BsGroupBox2.Controls.Add(Me.Label8)
        Me.BsGroupBox2.Controls.Add(Me.CmColor)
        Me.BsGroupBox2.Controls.Add(Me.Label7)
        Me.BsGroupBox2.Controls.Add(Me.Label9)
        Me.BsGroupBox2.Controls.Add(Me.Label6)
        Me.BsGroupBox2.Controls.Add(Me.Label10)
        Me.BsGroupBox2.Controls.Add(Me.BtSmPatient)
        Me.BsGroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.BsGroupBox2.Name = "BsGroupBox2"
        Me.BsGroupBox2.Size = New System.Drawing.Size(559, 284)
        Me.BsGroupBox2.TabIndex = 109
        Me.BsGroupBox2.TabStop = False
        Me.BsGroupBox2.Text = "Patient Details"
        '
        'BtCopayCollect
        '
        Me.BtCopayCollect.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCopayCollect.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCopayCollect.Hint = ""
        Me.BtCopayCollect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCopayCollect.Location = New System.Drawing.Point(128, 132)
        Me.BtCopayCollect.Name = "BtCopayCollect"
        Me.BtCopayCollect.Size = New System.Drawing.Size(90, 25)
        Me.BtCopayCollect.TabIndex = 114
        Me.BtCopayCollect.Text = "Collect"
        Me.BtCopayCollect.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtAddNewPatient
        '
        Me.BtAddNewPatient.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAddNewPatient.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAddNewPatient.Hint = ""
        Me.BtAddNewPatient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAddNewPatient.Location = New System.Drawing.Point(275, 247)
        Me.BtAddNewPatient.Name = "BtAddNewPatient"
        Me.BtAddNewPatient.Size = New System.Drawing.Size(90, 25)
        Me.BtAddNewPatient.TabIndex = 113
        Me.BtAddNewPatient.Text = "&Add"
        Me.BtAddNewPatient.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel15
        '
        Me.BsLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel15.Location = New System.Drawing.Point(253, 79)
        Me.BsLabel15.Name = "BsLabel15"
        Me.BsLabel15.Size = New System.Drawing.Size(80, 20)
        Me.BsLabel15.TabIndex = 111
        Me.BsLabel15.Text = "Deductible:"
        Me.BsLabel15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxDeductible
        '
        Me.TxDeductible.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.TxDeductible.IsGreenEmptyAlways = False
        Me.TxDeductible.IsMandatory = False
        Me.TxDeductible.Location = New System.Drawing.Point(338, 80)
        Me.TxDeductible.Name = "TxDeductible"
        Me.TxDeductible.ReadOnly = True
        Me.TxDeductible.Size = New System.Drawing.Size(117, 20)
        Me.TxDeductible.TabIndex = 112
        Me.TxDeductible.TabStop = False
        Me.TxDeductible.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxDOB
        '
        Me.TxDOB.ExcludeMaskFromValue = False
        Me.TxDOB.IsGreenEmptyAlways = False
        Me.TxDOB.IsMandatory = False
        Me.TxDOB.Location = New System.Drawing.Point(128, 80)
        Me.TxDOB.MaxLength = 30
        Me.TxDOB.Name = "TxDOB"
        Me.TxDOB.ReadOnly = True
        Me.TxDOB.Size = New System.Drawing.Size(70, 20)
        Me.TxDOB.TabIndex = 110
        Me.TxDOB.Tag = "Patient Date of Birth"
        Me.TxDOB.Text = "  /  /    "
        Me.TxDOB.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'LbDOB
        '
        Me.LbDOB.Location = New System.Drawing.Point(73, 80)
        Me.LbDOB.Name = "LbDOB"
        Me.LbDOB.Size = New System.Drawing.Size(50, 20)
        Me.LbDOB.TabIndex = 109
        Me.LbDOB.Text = "D.O.B."
        Me.LbDOB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BsLabel1
        '
        Me.BsLabel1.BackColor = System.Drawing.SystemColors.Highlight
        Me.BsLabel1.Location = New System.Drawing.Point(6, 162)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(549, 3)
        Me.BsLabel1.TabIndex = 108
        '
        'LbPatNotes
        '
        Me.LbPatNotes.AutoSize = True
        Me.LbPatNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbPatNotes.ForeColor = System.Drawing.Color.Red
        Me.LbPatNotes.Location = New System.Drawing.Point(132, 10)
        Me.LbPatNotes.Name = "LbPatNotes"
        Me.LbPatNotes.Size = New System.Drawing.Size(171, 15)
        Me.LbPatNotes.TabIndex = 107
        Me.LbPatNotes.Text = "See Notes in patient database"
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.BtAddClaim)
        Me.BsGroupBox1.Controls.Add(Me.CmTimeFr)
        Me.BsGroupBox1.Controls.Add(Me.BtToDoList)
        Me.BsGroupBox1.Controls.Add(Me.CmTimeTo)
        Me.BsGroupBox1.Controls.Add(Me.BtPrint)
        Me.BsGroupBox1.Controls.Add(Me.TxNotes)
        Me.BsGroupBox1.Controls.Add(Me.LbNotes)
        Me.BsGroupBox1.Controls.Add(Me.BtPrevDay)
        Me.BsGroupBox1.Controls.Add(Me.BtRepProcedures)
        Me.BsGroupBox1.Controls.Add(Me.BtNextDay)
        Me.BsGroupBox1.Controls.Add(Me.ChVisited)
        Me.BsGroupBox1.Controls.Add(Me.BtSmallCalendar)
        Me.BsGroupBox1.Controls.Add(Me.BtNotes)
        Me.BsGroupBox1.Controls.Add(Me.Label1)
        Me.BsGroupBox1.Controls.Add(Me.BtRptSuperBill)
        Me.BsGroupBox1.Controls.Add(Me.LbDayOfWeek)
        Me.BsGroupBox1.Controls.Add(Me.Label5)
        Me.BsGroupBox1.Location = New System.Drawing.Point(6, 296)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(559, 187)
        Me.BsGroupBox1.TabIndex = 108
        Me.BsGroupBox1.TabStop = False
        Me.BsGroupBox1.Text = "Visit Details"
        '
        'BtToDoList
        '
        Me.BtToDoList.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtToDoList.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtToDoList.Hint = ""
        Me.BtToDoList.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtToDoList.Location = New System.Drawing.Point(376, 141)
        Me.BtToDoList.Name = "BtToDoList"
        Me.BtToDoList.Size = New System.Drawing.Size(109, 25)
        Me.BtToDoList.TabIndex = 106
        Me.BtToDoList.Text = "Tasks"
        Me.BtToDoList.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtPrint
        '
        Me.BtPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrint.Hint = ""
        Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrint.Location = New System.Drawing.Point(376, 115)
        Me.BtPrint.Name = "BtPrint"
        Me.BtPrint.Size = New System.Drawing.Size(109, 25)
        Me.BtPrint.TabIndex = 105
        Me.BtPrint.Text = "Print"
        Me.BtPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.TxDetails)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(575, 495)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Detail Notes"
        '
        'TxDetails
        '
        Me.TxDetails.AcceptsTab = True
        Me.TxDetails.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxDetails.Location = New System.Drawing.Point(4, 3)
        Me.TxDetails.MaxLength = 255
        Me.TxDetails.Name = "TxDetails"
        Me.TxDetails.Size = New System.Drawing.Size(533, 440)
        Me.TxDetails.TabIndex = 12
        Me.TxDetails.Text = ""
        '
        'FrSchProviderEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(607, 574)
        Me.Controls.Add(Me.BsTabControl1)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtRecurrence)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrSchProviderEdit"
        Me.BsTabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.BsGroupBox2.ResumeLayout(False)
        Me.BsGroupBox2.PerformLayout()
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
