#Region " Imports "

Imports System
Imports System.Math
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Imports RalmeVio.Utilities

Imports RalmeVio.DBModel
Imports RalmeVio.DBModel.Utilities
Imports RalmeVio.Business
Imports RalmeVio.BusinessObjects
Imports System.Collections.Generic

Imports RalmeVio.Controls


#End Region

Partial Public Class FrPatientEdit
    Inherits bsFormRf

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        '
        'CmProvider
        '
        Me.CmProvider.TabIndex = 18
        '
        'CmState
        '
        Me.CmState.AllowAddItem = False
        Me.CmState.AllowAllProviders = False
        Me.CmState.AllowDrop = True
        Me.CmState.AllowEditItem = False
        Me.CmState.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmState.IntegralHeight = False
        Me.CmState.IsGreenEmptyAlways = False
        Me.CmState.IsMandatory = False
        Me.CmState.ItemHeight = 15
        Me.CmState.Location = New System.Drawing.Point(90, 127)
        Me.CmState.Name = "CmState"
        Me.CmState.Size = New System.Drawing.Size(50, 21)
        Me.CmState.TabIndex = 4
        '
        'TxAddress2
        '
        Me.TxAddress2.IsGreenEmptyAlways = False
        Me.TxAddress2.IsMandatory = False
        Me.TxAddress2.Location = New System.Drawing.Point(90, 52)
        Me.TxAddress2.MaxLength = 30
        Me.TxAddress2.Name = "TxAddress2"
        Me.TxAddress2.Size = New System.Drawing.Size(215, 20)
        Me.TxAddress2.TabIndex = 1
        '
        'CmProvRef
        '
        Me.CmProvRef.AllowAddItem = True
        Me.CmProvRef.AllowAllProviders = False
        Me.CmProvRef.AllowDrop = True
        Me.CmProvRef.AllowEditItem = False
        Me.CmProvRef.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProvRef.IntegralHeight = False
        Me.CmProvRef.IsGreenEmptyAlways = False
        Me.CmProvRef.IsMandatory = False
        Me.CmProvRef.ItemHeight = 15
        Me.CmProvRef.Location = New System.Drawing.Point(316, 278)
        Me.CmProvRef.Name = "CmProvRef"
        Me.CmProvRef.Size = New System.Drawing.Size(170, 21)
        Me.CmProvRef.TabIndex = 19
        '
        'TxConRel
        '
        Me.TxConRel.IsGreenEmptyAlways = False
        Me.TxConRel.IsMandatory = False
        Me.TxConRel.Location = New System.Drawing.Point(290, 102)
        Me.TxConRel.MaxLength = 35
        Me.TxConRel.Name = "TxConRel"
        Me.TxConRel.Size = New System.Drawing.Size(210, 20)
        Me.TxConRel.TabIndex = 9
        '
        'TxContact
        '
        Me.TxContact.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxContact.IsGreenEmptyAlways = False
        Me.TxContact.IsMandatory = False
        Me.TxContact.Location = New System.Drawing.Point(290, 127)
        Me.TxContact.MaxLength = 40
        Me.TxContact.Name = "TxContact"
        Me.TxContact.Size = New System.Drawing.Size(185, 20)
        Me.TxContact.TabIndex = 10
        '
        'LbMaritalStatus
        '
        Me.LbMaritalStatus.Location = New System.Drawing.Point(16, 235)
        Me.LbMaritalStatus.Name = "LbMaritalStatus"
        Me.LbMaritalStatus.Size = New System.Drawing.Size(74, 20)
        Me.LbMaritalStatus.TabIndex = 0
        Me.LbMaritalStatus.Text = "Marital Status"
        Me.LbMaritalStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbPhone
        '
        Me.LbPhone.Location = New System.Drawing.Point(311, 28)
        Me.LbPhone.Name = "LbPhone"
        Me.LbPhone.Size = New System.Drawing.Size(65, 20)
        Me.LbPhone.TabIndex = 0
        Me.LbPhone.Text = "Cell Phone"
        Me.LbPhone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbRelation
        '
        Me.LbRelation.Location = New System.Drawing.Point(245, 102)
        Me.LbRelation.Name = "LbRelation"
        Me.LbRelation.Size = New System.Drawing.Size(45, 20)
        Me.LbRelation.TabIndex = 0
        Me.LbRelation.Text = "Lawyer"
        Me.LbRelation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbEmergencyContact
        '
        Me.LbEmergencyContact.Location = New System.Drawing.Point(255, 127)
        Me.LbEmergencyContact.Name = "LbEmergencyContact"
        Me.LbEmergencyContact.Size = New System.Drawing.Size(35, 20)
        Me.LbEmergencyContact.TabIndex = 0
        Me.LbEmergencyContact.Text = "Email"
        Me.LbEmergencyContact.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BxTab11
        '
        Me.BxTab11.Location = New System.Drawing.Point(5, 10)
        Me.BxTab11.Name = "BxTab11"
        Me.BxTab11.Size = New System.Drawing.Size(505, 145)
        Me.BxTab11.TabIndex = 0
        Me.BxTab11.TabStop = False
        '
        'TxSSN
        '
        Me.TxSSN.ExcludeMaskFromValue = True
        Me.TxSSN.Location = New System.Drawing.Point(90, 175)
        Me.TxSSN.MaxLength = 30
        Me.TxSSN.Name = "TxSSN"
        Me.TxSSN.Size = New System.Drawing.Size(95, 20)
        Me.TxSSN.TabIndex = 12
        Me.TxSSN.Text = "000-00-0000"
        Me.TxSSN.Value = ""
        '
        'TxDOB
        '
        Me.TxDOB.ExcludeMaskFromValue = False
        Me.TxDOB.IsGreenEmptyAlways = False
        Me.TxDOB.IsMandatory = False
        Me.TxDOB.Location = New System.Drawing.Point(90, 205)
        Me.TxDOB.MaxLength = 30
        Me.TxDOB.Name = "TxDOB"
        Me.TxDOB.Size = New System.Drawing.Size(70, 20)
        Me.TxDOB.TabIndex = 13
        Me.TxDOB.Tag = "Patient Date of Birth"
        Me.TxDOB.Text = "01/28/2004"
        Me.TxDOB.Value = New Date(2004, 1, 28, 16, 43, 38, 703)
        '
        'CmEmpStatus
        '
        Me.CmEmpStatus.AllowAddItem = False
        Me.CmEmpStatus.AllowAllProviders = False
        Me.CmEmpStatus.AllowDrop = True
        Me.CmEmpStatus.AllowEditItem = False
        Me.CmEmpStatus.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmEmpStatus.IntegralHeight = False
        Me.CmEmpStatus.IsGreenEmptyAlways = False
        Me.CmEmpStatus.IsMandatory = False
        Me.CmEmpStatus.ItemHeight = 15
        Me.CmEmpStatus.Location = New System.Drawing.Point(376, 205)
        Me.CmEmpStatus.Name = "CmEmpStatus"
        Me.CmEmpStatus.Size = New System.Drawing.Size(125, 21)
        Me.CmEmpStatus.TabIndex = 16
        '
        'LBEmploymentStatus
        '
        Me.LBEmploymentStatus.Location = New System.Drawing.Point(266, 205)
        Me.LBEmploymentStatus.Name = "LBEmploymentStatus"
        Me.LBEmploymentStatus.Size = New System.Drawing.Size(105, 20)
        Me.LBEmploymentStatus.TabIndex = 0
        Me.LBEmploymentStatus.Text = "Employment Status"
        Me.LBEmploymentStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmMarital
        '
        Me.CmMarital.AllowAddItem = False
        Me.CmMarital.AllowAllProviders = False
        Me.CmMarital.AllowDrop = True
        Me.CmMarital.AllowEditItem = False
        Me.CmMarital.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmMarital.IntegralHeight = False
        Me.CmMarital.IsGreenEmptyAlways = False
        Me.CmMarital.IsMandatory = False
        Me.CmMarital.ItemHeight = 15
        Me.CmMarital.Location = New System.Drawing.Point(90, 235)
        Me.CmMarital.Name = "CmMarital"
        Me.CmMarital.Size = New System.Drawing.Size(115, 21)
        Me.CmMarital.TabIndex = 14
        '
        'CmSex
        '
        Me.CmSex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmSex.IsGreenEmptyAlways = False
        Me.CmSex.IsMandatory = False
        Me.CmSex.ItemHeight = 13
        Me.CmSex.Location = New System.Drawing.Point(376, 175)
        Me.CmSex.Name = "CmSex"
        Me.CmSex.Size = New System.Drawing.Size(40, 21)
        Me.CmSex.TabIndex = 15
        '
        'LbSSN
        '
        Me.LbSSN.Location = New System.Drawing.Point(16, 175)
        Me.LbSSN.Name = "LbSSN"
        Me.LbSSN.Size = New System.Drawing.Size(40, 20)
        Me.LbSSN.TabIndex = 0
        Me.LbSSN.Text = "SSN"
        Me.LbSSN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbDOB
        '
        Me.LbDOB.Location = New System.Drawing.Point(16, 205)
        Me.LbDOB.Name = "LbDOB"
        Me.LbDOB.Size = New System.Drawing.Size(50, 20)
        Me.LbDOB.TabIndex = 0
        Me.LbDOB.Text = "D.O.B."
        Me.LbDOB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BxTab21
        '
        Me.BxTab21.Location = New System.Drawing.Point(5, 165)
        Me.BxTab21.Name = "BxTab21"
        Me.BxTab21.Size = New System.Drawing.Size(505, 105)
        Me.BxTab21.TabIndex = 0
        Me.BxTab21.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.BsLabel19)
        Me.TabPage2.Controls.Add(Me.CmPatientPayGroups)
        Me.TabPage2.Controls.Add(Me.BsLabel18)
        Me.TabPage2.Controls.Add(Me.TxGrCountry)
        Me.TabPage2.Controls.Add(Me.TxGrMidName)
        Me.TabPage2.Controls.Add(Me.LbGrMn)
        Me.TabPage2.Controls.Add(Me.btAddIns)
        Me.TabPage2.Controls.Add(Me.BsLabel1)
        Me.TabPage2.Controls.Add(Me.RbInsuranceNo)
        Me.TabPage2.Controls.Add(Me.TxGrCity)
        Me.TabPage2.Controls.Add(Me.RbInsuranceYes)
        Me.TabPage2.Controls.Add(Me.RbGrNo)
        Me.TabPage2.Controls.Add(Me.GrInsurance)
        Me.TabPage2.Controls.Add(Me.RbGrYes)
        Me.TabPage2.Controls.Add(Me.BtDelete)
        Me.TabPage2.Controls.Add(Me.TxGrFirstName)
        Me.TabPage2.Controls.Add(Me.BtEdit)
        Me.TabPage2.Controls.Add(Me.BxTab22)
        Me.TabPage2.Controls.Add(Me.LbGuarantor)
        Me.TabPage2.Controls.Add(Me.TxGrAddress2)
        Me.TabPage2.Controls.Add(Me.TxGrLastName)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.TxGrAddress1)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.TxGrZipCode)
        Me.TabPage2.Controls.Add(Me.CmbGrState)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.BxTab12)
        Me.TabPage2.Location = New System.Drawing.Point(4, 43)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(519, 307)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "&Insurance"
        '
        'BsLabel19
        '
        Me.BsLabel19.Location = New System.Drawing.Point(218, 23)
        Me.BsLabel19.Name = "BsLabel19"
        Me.BsLabel19.Size = New System.Drawing.Size(70, 20)
        Me.BsLabel19.TabIndex = 68
        Me.BsLabel19.Text = "Pay Group"
        Me.BsLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmPatientPayGroups
        '
        Me.CmPatientPayGroups.AllowAddItem = False
        Me.CmPatientPayGroups.AllowAllProviders = False
        Me.CmPatientPayGroups.AllowDrop = True
        Me.CmPatientPayGroups.AllowEditItem = False
        Me.CmPatientPayGroups.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmPatientPayGroups.FormattingEnabled = True
        Me.CmPatientPayGroups.IntegralHeight = False
        Me.CmPatientPayGroups.IsGreenEmptyAlways = False
        Me.CmPatientPayGroups.IsMandatory = False
        Me.CmPatientPayGroups.Location = New System.Drawing.Point(294, 22)
        Me.CmPatientPayGroups.Name = "CmPatientPayGroups"
        Me.CmPatientPayGroups.Size = New System.Drawing.Size(99, 21)
        Me.CmPatientPayGroups.TabIndex = 67
        '
        'BsLabel18
        '
        Me.BsLabel18.Location = New System.Drawing.Point(398, 269)
        Me.BsLabel18.Name = "BsLabel18"
        Me.BsLabel18.Size = New System.Drawing.Size(49, 20)
        Me.BsLabel18.TabIndex = 66
        Me.BsLabel18.Text = "Country"
        Me.BsLabel18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxGrCountry
        '
        Me.TxGrCountry.IsGreenEmptyAlways = False
        Me.TxGrCountry.IsMandatory = False
        Me.TxGrCountry.Location = New System.Drawing.Point(453, 269)
        Me.TxGrCountry.MaxLength = 30
        Me.TxGrCountry.Name = "TxGrCountry"
        Me.TxGrCountry.Size = New System.Drawing.Size(49, 20)
        Me.TxGrCountry.TabIndex = 65
        '
        'TxGrMidName
        '
        Me.TxGrMidName.IsGreenEmptyAlways = False
        Me.TxGrMidName.IsMandatory = False
        Me.TxGrMidName.Location = New System.Drawing.Point(86, 270)
        Me.TxGrMidName.MaxLength = 30
        Me.TxGrMidName.Name = "TxGrMidName"
        Me.TxGrMidName.Size = New System.Drawing.Size(20, 20)
        Me.TxGrMidName.TabIndex = 64
        '
        'LbGrMn
        '
        Me.LbGrMn.Location = New System.Drawing.Point(52, 269)
        Me.LbGrMn.Name = "LbGrMn"
        Me.LbGrMn.Size = New System.Drawing.Size(25, 20)
        Me.LbGrMn.TabIndex = 63
        Me.LbGrMn.Text = "MI"
        Me.LbGrMn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btAddIns
        '
        Me.btAddIns.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btAddIns.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btAddIns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btAddIns.Hint = ""
        Me.btAddIns.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btAddIns.Location = New System.Drawing.Point(410, 48)
        Me.btAddIns.Name = "btAddIns"
        Me.btAddIns.Size = New System.Drawing.Size(90, 25)
        Me.btAddIns.TabIndex = 62
        Me.btAddIns.Text = "Add"
        Me.btAddIns.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(15, 5)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(55, 15)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "Insurance"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RbInsuranceNo
        '
        Me.RbInsuranceNo.AutoCheck = False
        Me.RbInsuranceNo.Location = New System.Drawing.Point(105, 23)
        Me.RbInsuranceNo.Name = "RbInsuranceNo"
        Me.RbInsuranceNo.Size = New System.Drawing.Size(95, 20)
        Me.RbInsuranceNo.TabIndex = 12
        Me.RbInsuranceNo.Text = "Patient Pay"
        '
        'TxGrCity
        '
        Me.TxGrCity.IsGreenEmptyAlways = False
        Me.TxGrCity.IsMandatory = False
        Me.TxGrCity.Location = New System.Drawing.Point(337, 241)
        Me.TxGrCity.MaxLength = 30
        Me.TxGrCity.Name = "TxGrCity"
        Me.TxGrCity.Size = New System.Drawing.Size(165, 20)
        Me.TxGrCity.TabIndex = 28
        '
        'RbInsuranceYes
        '
        Me.RbInsuranceYes.AutoCheck = False
        Me.RbInsuranceYes.Location = New System.Drawing.Point(20, 23)
        Me.RbInsuranceYes.Name = "RbInsuranceYes"
        Me.RbInsuranceYes.Size = New System.Drawing.Size(80, 20)
        Me.RbInsuranceYes.TabIndex = 11
        Me.RbInsuranceYes.Text = "Insurance"
        '
        'RbGrNo
        '
        Me.RbGrNo.AutoCheck = False
        Me.RbGrNo.Location = New System.Drawing.Point(130, 168)
        Me.RbGrNo.Name = "RbGrNo"
        Me.RbGrNo.Size = New System.Drawing.Size(45, 20)
        Me.RbGrNo.TabIndex = 22
        Me.RbGrNo.Text = "No"
        '
        'GrInsurance
        '
        Me.GrInsurance.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GrInsurance.CaptionVisible = False
        Me.GrInsurance.DataMember = ""
        Me.GrInsurance.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.GrInsurance.Location = New System.Drawing.Point(15, 48)
        Me.GrInsurance.Name = "GrInsurance"
        Me.GrInsurance.ReadOnly = True
        Me.GrInsurance.Size = New System.Drawing.Size(390, 90)
        Me.GrInsurance.TabIndex = 13
        Me.GrInsurance.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle391, Me.DataGridTableStyle388, Me.DataGridTableStyle385, Me.DataGridTableStyle382, Me.DataGridTableStyle379, Me.DataGridTableStyle376, Me.DataGridTableStyle373, Me.DataGridTableStyle370, Me.DataGridTableStyle367, Me.DataGridTableStyle364, Me.DataGridTableStyle361, Me.DataGridTableStyle358, Me.DataGridTableStyle355, Me.DataGridTableStyle352, Me.DataGridTableStyle349, Me.DataGridTableStyle346, Me.DataGridTableStyle343, Me.DataGridTableStyle340, Me.DataGridTableStyle337, Me.DataGridTableStyle334, Me.DataGridTableStyle331, Me.DataGridTableStyle328, Me.DataGridTableStyle325, Me.DataGridTableStyle322, Me.DataGridTableStyle319, Me.DataGridTableStyle316, Me.DataGridTableStyle313, Me.DataGridTableStyle310, Me.DataGridTableStyle307, Me.DataGridTableStyle304, Me.DataGridTableStyle301, Me.DataGridTableStyle298, Me.DataGridTableStyle295, Me.DataGridTableStyle292, Me.DataGridTableStyle289, Me.DataGridTableStyle286, Me.DataGridTableStyle283, Me.DataGridTableStyle280, Me.DataGridTableStyle277, Me.DataGridTableStyle274, Me.DataGridTableStyle271, Me.DataGridTableStyle268, Me.DataGridTableStyle265, Me.DataGridTableStyle262, Me.DataGridTableStyle259, Me.DataGridTableStyle256, Me.DataGridTableStyle253, Me.DataGridTableStyle246, Me.DataGridTableStyle234, Me.DataGridTableStyle222, Me.DataGridTableStyle210, Me.DataGridTableStyle198, Me.DataGridTableStyle186, Me.DataGridTableStyle174, Me.DataGridTableStyle165, Me.DataGridTableStyle156, Me.DataGridTableStyle147, Me.DataGridTableStyle138, Me.DataGridTableStyle129, Me.DataGridTableStyle120, Me.DataGridTableStyle111, Me.DataGridTableStyle102, Me.DataGridTableStyle93, Me.DataGridTableStyle84, Me.DataGridTableStyle75, Me.DataGridTableStyle66, Me.DataGridTableStyle57, Me.DataGridTableStyle48, Me.DataGridTableStyle39, Me.DataGridTableStyle30, Me.DataGridTableStyle21, Me.DataGridTableStyle12, Me.DataGridTableStyle2, Me.DataGridTableStyle248, Me.DataGridTableStyle244, Me.DataGridTableStyle240, Me.DataGridTableStyle236, Me.DataGridTableStyle232, Me.DataGridTableStyle228, Me.DataGridTableStyle224, Me.DataGridTableStyle220, Me.DataGridTableStyle216, Me.DataGridTableStyle212, Me.DataGridTableStyle208, Me.DataGridTableStyle204, Me.DataGridTableStyle200, Me.DataGridTableStyle196, Me.DataGridTableStyle192, Me.DataGridTableStyle188, Me.DataGridTableStyle184, Me.DataGridTableStyle180, Me.DataGridTableStyle176, Me.DataGridTableStyle172, Me.DataGridTableStyle169, Me.DataGridTableStyle166, Me.DataGridTableStyle163, Me.DataGridTableStyle160, Me.DataGridTableStyle157, Me.DataGridTableStyle154, Me.DataGridTableStyle151, Me.DataGridTableStyle148, Me.DataGridTableStyle145, Me.DataGridTableStyle142, Me.DataGridTableStyle139, Me.DataGridTableStyle136, Me.DataGridTableStyle133, Me.DataGridTableStyle130, Me.DataGridTableStyle127, Me.DataGridTableStyle124, Me.DataGridTableStyle121, Me.DataGridTableStyle118, Me.DataGridTableStyle115, Me.DataGridTableStyle112, Me.DataGridTableStyle109, Me.DataGridTableStyle106, Me.DataGridTableStyle103, Me.DataGridTableStyle100, Me.DataGridTableStyle97, Me.DataGridTableStyle94, Me.DataGridTableStyle91, Me.DataGridTableStyle88, Me.DataGridTableStyle85, Me.DataGridTableStyle82, Me.DataGridTableStyle79, Me.DataGridTableStyle76, Me.DataGridTableStyle73, Me.DataGridTableStyle70, Me.DataGridTableStyle67, Me.DataGridTableStyle64, Me.DataGridTableStyle61, Me.DataGridTableStyle58, Me.DataGridTableStyle55, Me.DataGridTableStyle52, Me.DataGridTableStyle49, Me.DataGridTableStyle46, Me.DataGridTableStyle43, Me.DataGridTableStyle40, Me.DataGridTableStyle37, Me.DataGridTableStyle34, Me.DataGridTableStyle31, Me.DataGridTableStyle28, Me.DataGridTableStyle25, Me.DataGridTableStyle22, Me.DataGridTableStyle19, Me.DataGridTableStyle16, Me.DataGridTableStyle13, Me.DataGridTableStyle10, Me.DataGridTableStyle7, Me.DataGridTableStyle4, Me.DataGridTableStyle1})
        Me.GrInsurance.TabStop = False
        Me.GrInsurance.TopRowIndex = -1
        '
        'DataGridTableStyle391
        '
        Me.DataGridTableStyle391.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle391.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle391.RowHeadersVisible = False
        '
        'DataGridTableStyle388
        '
        Me.DataGridTableStyle388.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle388.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle388.RowHeadersVisible = False
        '
        'DataGridTableStyle385
        '
        Me.DataGridTableStyle385.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle385.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle385.RowHeadersVisible = False
        '
        'DataGridTableStyle382
        '
        Me.DataGridTableStyle382.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle382.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle382.RowHeadersVisible = False
        '
        'DataGridTableStyle379
        '
        Me.DataGridTableStyle379.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle379.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle379.RowHeadersVisible = False
        '
        'DataGridTableStyle376
        '
        Me.DataGridTableStyle376.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle376.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle376.RowHeadersVisible = False
        '
        'DataGridTableStyle373
        '
        Me.DataGridTableStyle373.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle373.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle373.RowHeadersVisible = False
        '
        'DataGridTableStyle370
        '
        Me.DataGridTableStyle370.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle370.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle370.RowHeadersVisible = False
        '
        'DataGridTableStyle367
        '
        Me.DataGridTableStyle367.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle367.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle367.RowHeadersVisible = False
        '
        'DataGridTableStyle364
        '
        Me.DataGridTableStyle364.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle364.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle364.RowHeadersVisible = False
        '
        'DataGridTableStyle361
        '
        Me.DataGridTableStyle361.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle361.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle361.RowHeadersVisible = False
        '
        'DataGridTableStyle358
        '
        Me.DataGridTableStyle358.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle358.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle358.RowHeadersVisible = False
        '
        'DataGridTableStyle355
        '
        Me.DataGridTableStyle355.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle355.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle355.RowHeadersVisible = False
        '
        'DataGridTableStyle352
        '
        Me.DataGridTableStyle352.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle352.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle352.RowHeadersVisible = False
        '
        'DataGridTableStyle349
        '
        Me.DataGridTableStyle349.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle349.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle349.RowHeadersVisible = False
        '
        'DataGridTableStyle346
        '
        Me.DataGridTableStyle346.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle346.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle346.RowHeadersVisible = False
        '
        'DataGridTableStyle343
        '
        Me.DataGridTableStyle343.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle343.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle343.RowHeadersVisible = False
        '
        'DataGridTableStyle340
        '
        Me.DataGridTableStyle340.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle340.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle340.RowHeadersVisible = False
        '
        'DataGridTableStyle337
        '
        Me.DataGridTableStyle337.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle337.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle337.RowHeadersVisible = False
        '
        'DataGridTableStyle334
        '
        Me.DataGridTableStyle334.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle334.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle334.RowHeadersVisible = False
        '
        'DataGridTableStyle331
        '
        Me.DataGridTableStyle331.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle331.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle331.RowHeadersVisible = False
        '
        'DataGridTableStyle328
        '
        Me.DataGridTableStyle328.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle328.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle328.RowHeadersVisible = False
        '
        'DataGridTableStyle325
        '
        Me.DataGridTableStyle325.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle325.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle325.RowHeadersVisible = False
        '
        'DataGridTableStyle322
        '
        Me.DataGridTableStyle322.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle322.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle322.RowHeadersVisible = False
        '
        'DataGridTableStyle319
        '
        Me.DataGridTableStyle319.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle319.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle319.RowHeadersVisible = False
        '
        'DataGridTableStyle316
        '
        Me.DataGridTableStyle316.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle316.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle316.RowHeadersVisible = False
        '
        'DataGridTableStyle313
        '
        Me.DataGridTableStyle313.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle313.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle313.RowHeadersVisible = False
        '
        'DataGridTableStyle310
        '
        Me.DataGridTableStyle310.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle310.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle310.RowHeadersVisible = False
        '
        'DataGridTableStyle307
        '
        Me.DataGridTableStyle307.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle307.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle307.RowHeadersVisible = False
        '
        'DataGridTableStyle304
        '
        Me.DataGridTableStyle304.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle304.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle304.RowHeadersVisible = False
        '
        'DataGridTableStyle301
        '
        Me.DataGridTableStyle301.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle301.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle301.RowHeadersVisible = False
        '
        'DataGridTableStyle298
        '
        Me.DataGridTableStyle298.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle298.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle298.RowHeadersVisible = False
        '
        'DataGridTableStyle295
        '
        Me.DataGridTableStyle295.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle295.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle295.RowHeadersVisible = False
        '
        'DataGridTableStyle292
        '
        Me.DataGridTableStyle292.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle292.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle292.RowHeadersVisible = False
        '
        'DataGridTableStyle289
        '
        Me.DataGridTableStyle289.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle289.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle289.RowHeadersVisible = False
        '
        'DataGridTableStyle286
        '
        Me.DataGridTableStyle286.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle286.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle286.RowHeadersVisible = False
        '
        'DataGridTableStyle283
        '
        Me.DataGridTableStyle283.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle283.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle283.RowHeadersVisible = False
        '
        'DataGridTableStyle280
        '
        Me.DataGridTableStyle280.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle280.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle280.RowHeadersVisible = False
        '
        'DataGridTableStyle277
        '
        Me.DataGridTableStyle277.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle277.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle277.RowHeadersVisible = False
        '
        'DataGridTableStyle274
        '
        Me.DataGridTableStyle274.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle274.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle274.RowHeadersVisible = False
        '
        'DataGridTableStyle271
        '
        Me.DataGridTableStyle271.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle271.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle271.RowHeadersVisible = False
        '
        'DataGridTableStyle268
        '
        Me.DataGridTableStyle268.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle268.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle268.RowHeadersVisible = False
        '
        'DataGridTableStyle265
        '
        Me.DataGridTableStyle265.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle265.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle265.RowHeadersVisible = False
        '
        'DataGridTableStyle262
        '
        Me.DataGridTableStyle262.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle262.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle262.RowHeadersVisible = False
        '
        'DataGridTableStyle259
        '
        Me.DataGridTableStyle259.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle259.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle259.RowHeadersVisible = False
        '
        'DataGridTableStyle256
        '
        Me.DataGridTableStyle256.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle256.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle256.RowHeadersVisible = False
        '
        'DataGridTableStyle253
        '
        Me.DataGridTableStyle253.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle253.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle253.RowHeadersVisible = False
        '
        'DataGridTableStyle246
        '
        Me.DataGridTableStyle246.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle246.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle246.RowHeadersVisible = False
        '
        'DataGridTableStyle234
        '
        Me.DataGridTableStyle234.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle234.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle234.RowHeadersVisible = False
        '
        'DataGridTableStyle222
        '
        Me.DataGridTableStyle222.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle222.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle222.RowHeadersVisible = False
        '
        'DataGridTableStyle210
        '
        Me.DataGridTableStyle210.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle210.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle210.RowHeadersVisible = False
        '
        'DataGridTableStyle198
        '
        Me.DataGridTableStyle198.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle198.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle198.RowHeadersVisible = False
        '
        'DataGridTableStyle186
        '
        Me.DataGridTableStyle186.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle186.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle186.RowHeadersVisible = False
        '
        'DataGridTableStyle174
        '
        Me.DataGridTableStyle174.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle174.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle174.RowHeadersVisible = False
        '
        'DataGridTableStyle165
        '
        Me.DataGridTableStyle165.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle165.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle165.RowHeadersVisible = False
        '
        'DataGridTableStyle156
        '
        Me.DataGridTableStyle156.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle156.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle156.RowHeadersVisible = False
        '
        'DataGridTableStyle147
        '
        Me.DataGridTableStyle147.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle147.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle147.RowHeadersVisible = False
        '
        'DataGridTableStyle138
        '
        Me.DataGridTableStyle138.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle138.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle138.RowHeadersVisible = False
        '
        'DataGridTableStyle129
        '
        Me.DataGridTableStyle129.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle129.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle129.RowHeadersVisible = False
        '
        'DataGridTableStyle120
        '
        Me.DataGridTableStyle120.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle120.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle120.RowHeadersVisible = False
        '
        'DataGridTableStyle111
        '
        Me.DataGridTableStyle111.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle111.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle111.RowHeadersVisible = False
        '
        'DataGridTableStyle102
        '
        Me.DataGridTableStyle102.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle102.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle102.RowHeadersVisible = False
        '
        'DataGridTableStyle93
        '
        Me.DataGridTableStyle93.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle93.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle93.RowHeadersVisible = False
        '
        'DataGridTableStyle84
        '
        Me.DataGridTableStyle84.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle84.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle84.RowHeadersVisible = False
        '
        'DataGridTableStyle75
        '
        Me.DataGridTableStyle75.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle75.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle75.RowHeadersVisible = False
        '
        'DataGridTableStyle66
        '
        Me.DataGridTableStyle66.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle66.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle66.RowHeadersVisible = False
        '
        'DataGridTableStyle57
        '
        Me.DataGridTableStyle57.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle57.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle57.RowHeadersVisible = False
        '
        'DataGridTableStyle48
        '
        Me.DataGridTableStyle48.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle48.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle48.RowHeadersVisible = False
        '
        'DataGridTableStyle39
        '
        Me.DataGridTableStyle39.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle39.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle39.RowHeadersVisible = False
        '
        'DataGridTableStyle30
        '
        Me.DataGridTableStyle30.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle30.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle30.RowHeadersVisible = False
        '
        'DataGridTableStyle21
        '
        Me.DataGridTableStyle21.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle21.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle21.RowHeadersVisible = False
        '
        'DataGridTableStyle12
        '
        Me.DataGridTableStyle12.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle12.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle12.RowHeadersVisible = False
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.RowHeadersVisible = False
        '
        'DataGridTableStyle248
        '
        Me.DataGridTableStyle248.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle248.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle248.RowHeadersVisible = False
        '
        'DataGridTableStyle244
        '
        Me.DataGridTableStyle244.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle244.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle244.RowHeadersVisible = False
        '
        'DataGridTableStyle240
        '
        Me.DataGridTableStyle240.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle240.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle240.RowHeadersVisible = False
        '
        'DataGridTableStyle236
        '
        Me.DataGridTableStyle236.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle236.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle236.RowHeadersVisible = False
        '
        'DataGridTableStyle232
        '
        Me.DataGridTableStyle232.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle232.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle232.RowHeadersVisible = False
        '
        'DataGridTableStyle228
        '
        Me.DataGridTableStyle228.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle228.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle228.RowHeadersVisible = False
        '
        'DataGridTableStyle224
        '
        Me.DataGridTableStyle224.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle224.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle224.RowHeadersVisible = False
        '
        'DataGridTableStyle220
        '
        Me.DataGridTableStyle220.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle220.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle220.RowHeadersVisible = False
        '
        'DataGridTableStyle216
        '
        Me.DataGridTableStyle216.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle216.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle216.RowHeadersVisible = False
        '
        'DataGridTableStyle212
        '
        Me.DataGridTableStyle212.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle212.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle212.RowHeadersVisible = False
        '
        'DataGridTableStyle208
        '
        Me.DataGridTableStyle208.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle208.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle208.RowHeadersVisible = False
        '
        'DataGridTableStyle204
        '
        Me.DataGridTableStyle204.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle204.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle204.RowHeadersVisible = False
        '
        'DataGridTableStyle200
        '
        Me.DataGridTableStyle200.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle200.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle200.RowHeadersVisible = False
        '
        'DataGridTableStyle196
        '
        Me.DataGridTableStyle196.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle196.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle196.RowHeadersVisible = False
        '
        'DataGridTableStyle192
        '
        Me.DataGridTableStyle192.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle192.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle192.RowHeadersVisible = False
        '
        'DataGridTableStyle188
        '
        Me.DataGridTableStyle188.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle188.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle188.RowHeadersVisible = False
        '
        'DataGridTableStyle184
        '
        Me.DataGridTableStyle184.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle184.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle184.RowHeadersVisible = False
        '
        'DataGridTableStyle180
        '
        Me.DataGridTableStyle180.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle180.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle180.RowHeadersVisible = False
        '
        'DataGridTableStyle176
        '
        Me.DataGridTableStyle176.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle176.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle176.RowHeadersVisible = False
        '
        'DataGridTableStyle172
        '
        Me.DataGridTableStyle172.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle172.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle172.RowHeadersVisible = False
        '
        'DataGridTableStyle169
        '
        Me.DataGridTableStyle169.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle169.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle169.RowHeadersVisible = False
        '
        'DataGridTableStyle166
        '
        Me.DataGridTableStyle166.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle166.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle166.RowHeadersVisible = False
        '
        'DataGridTableStyle163
        '
        Me.DataGridTableStyle163.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle163.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle163.RowHeadersVisible = False
        '
        'DataGridTableStyle160
        '
        Me.DataGridTableStyle160.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle160.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle160.RowHeadersVisible = False
        '
        'DataGridTableStyle157
        '
        Me.DataGridTableStyle157.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle157.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle157.RowHeadersVisible = False
        '
        'DataGridTableStyle154
        '
        Me.DataGridTableStyle154.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle154.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle154.RowHeadersVisible = False
        '
        'DataGridTableStyle151
        '
        Me.DataGridTableStyle151.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle151.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle151.RowHeadersVisible = False
        '
        'DataGridTableStyle148
        '
        Me.DataGridTableStyle148.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle148.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle148.RowHeadersVisible = False
        '
        'DataGridTableStyle145
        '
        Me.DataGridTableStyle145.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle145.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle145.RowHeadersVisible = False
        '
        'DataGridTableStyle142
        '
        Me.DataGridTableStyle142.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle142.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle142.RowHeadersVisible = False
        '
        'DataGridTableStyle139
        '
        Me.DataGridTableStyle139.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle139.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle139.RowHeadersVisible = False
        '
        'DataGridTableStyle136
        '
        Me.DataGridTableStyle136.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle136.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle136.RowHeadersVisible = False
        '
        'DataGridTableStyle133
        '
        Me.DataGridTableStyle133.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle133.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle133.RowHeadersVisible = False
        '
        'DataGridTableStyle130
        '
        Me.DataGridTableStyle130.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle130.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle130.RowHeadersVisible = False
        '
        'DataGridTableStyle127
        '
        Me.DataGridTableStyle127.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle127.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle127.RowHeadersVisible = False
        '
        'DataGridTableStyle124
        '
        Me.DataGridTableStyle124.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle124.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle124.RowHeadersVisible = False
        '
        'DataGridTableStyle121
        '
        Me.DataGridTableStyle121.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle121.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle121.RowHeadersVisible = False
        '
        'DataGridTableStyle118
        '
        Me.DataGridTableStyle118.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle118.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle118.RowHeadersVisible = False
        '
        'DataGridTableStyle115
        '
        Me.DataGridTableStyle115.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle115.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle115.RowHeadersVisible = False
        '
        'DataGridTableStyle112
        '
        Me.DataGridTableStyle112.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle112.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle112.RowHeadersVisible = False
        '
        'DataGridTableStyle109
        '
        Me.DataGridTableStyle109.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle109.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle109.RowHeadersVisible = False
        '
        'DataGridTableStyle106
        '
        Me.DataGridTableStyle106.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle106.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle106.RowHeadersVisible = False
        '
        'DataGridTableStyle103
        '
        Me.DataGridTableStyle103.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle103.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle103.RowHeadersVisible = False
        '
        'DataGridTableStyle100
        '
        Me.DataGridTableStyle100.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle100.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle100.RowHeadersVisible = False
        '
        'DataGridTableStyle97
        '
        Me.DataGridTableStyle97.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle97.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle97.RowHeadersVisible = False
        '
        'DataGridTableStyle94
        '
        Me.DataGridTableStyle94.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle94.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle94.RowHeadersVisible = False
        '
        'DataGridTableStyle91
        '
        Me.DataGridTableStyle91.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle91.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle91.RowHeadersVisible = False
        '
        'DataGridTableStyle88
        '
        Me.DataGridTableStyle88.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle88.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle88.RowHeadersVisible = False
        '
        'DataGridTableStyle85
        '
        Me.DataGridTableStyle85.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle85.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle85.RowHeadersVisible = False
        '
        'DataGridTableStyle82
        '
        Me.DataGridTableStyle82.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle82.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle82.RowHeadersVisible = False
        '
        'DataGridTableStyle79
        '
        Me.DataGridTableStyle79.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle79.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle79.RowHeadersVisible = False
        '
        'DataGridTableStyle76
        '
        Me.DataGridTableStyle76.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle76.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle76.RowHeadersVisible = False
        '
        'DataGridTableStyle73
        '
        Me.DataGridTableStyle73.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle73.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle73.RowHeadersVisible = False
        '
        'DataGridTableStyle70
        '
        Me.DataGridTableStyle70.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle70.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle70.RowHeadersVisible = False
        '
        'DataGridTableStyle67
        '
        Me.DataGridTableStyle67.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle67.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle67.RowHeadersVisible = False
        '
        'DataGridTableStyle64
        '
        Me.DataGridTableStyle64.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle64.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle64.RowHeadersVisible = False
        '
        'DataGridTableStyle61
        '
        Me.DataGridTableStyle61.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle61.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle61.RowHeadersVisible = False
        '
        'DataGridTableStyle58
        '
        Me.DataGridTableStyle58.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle58.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle58.RowHeadersVisible = False
        '
        'DataGridTableStyle55
        '
        Me.DataGridTableStyle55.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle55.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle55.RowHeadersVisible = False
        '
        'DataGridTableStyle52
        '
        Me.DataGridTableStyle52.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle52.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle52.RowHeadersVisible = False
        '
        'DataGridTableStyle49
        '
        Me.DataGridTableStyle49.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle49.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle49.RowHeadersVisible = False
        '
        'DataGridTableStyle46
        '
        Me.DataGridTableStyle46.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle46.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle46.RowHeadersVisible = False
        '
        'DataGridTableStyle43
        '
        Me.DataGridTableStyle43.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle43.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle43.RowHeadersVisible = False
        '
        'DataGridTableStyle40
        '
        Me.DataGridTableStyle40.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle40.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle40.RowHeadersVisible = False
        '
        'DataGridTableStyle37
        '
        Me.DataGridTableStyle37.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle37.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle37.RowHeadersVisible = False
        '
        'DataGridTableStyle34
        '
        Me.DataGridTableStyle34.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle34.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle34.RowHeadersVisible = False
        '
        'DataGridTableStyle31
        '
        Me.DataGridTableStyle31.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle31.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle31.RowHeadersVisible = False
        '
        'DataGridTableStyle28
        '
        Me.DataGridTableStyle28.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle28.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle28.RowHeadersVisible = False
        '
        'DataGridTableStyle25
        '
        Me.DataGridTableStyle25.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle25.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle25.RowHeadersVisible = False
        '
        'DataGridTableStyle22
        '
        Me.DataGridTableStyle22.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle22.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle22.RowHeadersVisible = False
        '
        'DataGridTableStyle19
        '
        Me.DataGridTableStyle19.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle19.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle19.RowHeadersVisible = False
        '
        'DataGridTableStyle16
        '
        Me.DataGridTableStyle16.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle16.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle16.RowHeadersVisible = False
        '
        'DataGridTableStyle13
        '
        Me.DataGridTableStyle13.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle13.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle13.RowHeadersVisible = False
        '
        'DataGridTableStyle10
        '
        Me.DataGridTableStyle10.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle10.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle10.RowHeadersVisible = False
        '
        'DataGridTableStyle7
        '
        Me.DataGridTableStyle7.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle7.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle7.RowHeadersVisible = False
        '
        'DataGridTableStyle4
        '
        Me.DataGridTableStyle4.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle4.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle4.RowHeadersVisible = False
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.GrInsurance
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'RbGrYes
        '
        Me.RbGrYes.AutoCheck = False
        Me.RbGrYes.Location = New System.Drawing.Point(85, 168)
        Me.RbGrYes.Name = "RbGrYes"
        Me.RbGrYes.Size = New System.Drawing.Size(45, 20)
        Me.RbGrYes.TabIndex = 21
        Me.RbGrYes.Text = "Yes"
        '
        'BtDelete
        '
        Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDelete.Hint = ""
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(410, 113)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(90, 25)
        Me.BtDelete.TabIndex = 15
        Me.BtDelete.Text = "Delete"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxGrFirstName
        '
        Me.TxGrFirstName.IsGreenEmptyAlways = False
        Me.TxGrFirstName.IsMandatory = False
        Me.TxGrFirstName.Location = New System.Drawing.Point(86, 243)
        Me.TxGrFirstName.MaxLength = 30
        Me.TxGrFirstName.Name = "TxGrFirstName"
        Me.TxGrFirstName.Size = New System.Drawing.Size(165, 20)
        Me.TxGrFirstName.TabIndex = 24
        '
        'BtEdit
        '
        Me.BtEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEdit.Hint = ""
        Me.BtEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEdit.Location = New System.Drawing.Point(411, 82)
        Me.BtEdit.Name = "BtEdit"
        Me.BtEdit.Size = New System.Drawing.Size(90, 25)
        Me.BtEdit.TabIndex = 14
        Me.BtEdit.Text = "Edit"
        Me.BtEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BxTab22
        '
        Me.BxTab22.Location = New System.Drawing.Point(5, 15)
        Me.BxTab22.Name = "BxTab22"
        Me.BxTab22.Size = New System.Drawing.Size(505, 130)
        Me.BxTab22.TabIndex = 0
        Me.BxTab22.TabStop = False
        '
        'LbGuarantor
        '
        Me.LbGuarantor.Location = New System.Drawing.Point(15, 167)
        Me.LbGuarantor.Name = "LbGuarantor"
        Me.LbGuarantor.Size = New System.Drawing.Size(65, 20)
        Me.LbGuarantor.TabIndex = 0
        Me.LbGuarantor.Text = "Guarantor"
        Me.LbGuarantor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxGrAddress2
        '
        Me.TxGrAddress2.IsGreenEmptyAlways = False
        Me.TxGrAddress2.IsMandatory = False
        Me.TxGrAddress2.Location = New System.Drawing.Point(336, 193)
        Me.TxGrAddress2.MaxLength = 30
        Me.TxGrAddress2.Name = "TxGrAddress2"
        Me.TxGrAddress2.Size = New System.Drawing.Size(165, 20)
        Me.TxGrAddress2.TabIndex = 26
        '
        'TxGrLastName
        '
        Me.TxGrLastName.IsGreenEmptyAlways = False
        Me.TxGrLastName.IsMandatory = False
        Me.TxGrLastName.Location = New System.Drawing.Point(86, 218)
        Me.TxGrLastName.MaxLength = 30
        Me.TxGrLastName.Name = "TxGrLastName"
        Me.TxGrLastName.Size = New System.Drawing.Size(165, 20)
        Me.TxGrLastName.TabIndex = 23
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(271, 193)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Address 2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(271, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Address 1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(15, 198)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Last Name / Company"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxGrAddress1
        '
        Me.TxGrAddress1.IsGreenEmptyAlways = False
        Me.TxGrAddress1.IsMandatory = False
        Me.TxGrAddress1.Location = New System.Drawing.Point(336, 168)
        Me.TxGrAddress1.MaxLength = 30
        Me.TxGrAddress1.Name = "TxGrAddress1"
        Me.TxGrAddress1.Size = New System.Drawing.Size(165, 20)
        Me.TxGrAddress1.TabIndex = 25
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(271, 243)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "City"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(15, 243)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 20)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "First Name"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(271, 218)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Zip"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxGrZipCode
        '
        Me.TxGrZipCode.IsGreenEmptyAlways = False
        Me.TxGrZipCode.IsMandatory = False
        Me.TxGrZipCode.IsReadOnly = False
        Me.TxGrZipCode.Location = New System.Drawing.Point(336, 218)
        Me.TxGrZipCode.Name = "TxGrZipCode"
        Me.TxGrZipCode.Size = New System.Drawing.Size(135, 20)
        Me.TxGrZipCode.TabIndex = 27
        Me.TxGrZipCode.TextExt = ""
        Me.TxGrZipCode.Value = 0
        '
        'CmbGrState
        '
        Me.CmbGrState.AllowAddItem = False
        Me.CmbGrState.AllowAllProviders = False
        Me.CmbGrState.AllowDrop = True
        Me.CmbGrState.AllowEditItem = False
        '
        'End of Part 2 --------------------------------------
        '
        '
    End Sub

End Class
