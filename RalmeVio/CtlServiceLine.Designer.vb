<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlServiceLine
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' CtlServiceLine_Disposed calls Dispose again; Mono raises Disposed on every call, .NET only once.
        If disposing AndAlso IsDisposed Then Return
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
    Private Sub InitializeComponent()
        Me.TxNote = New System.Windows.Forms.TextBox
        Me.Ch6 = New System.Windows.Forms.CheckBox
        Me.TxNDCUnits = New System.Windows.Forms.TextBox
        Me.Ch5 = New System.Windows.Forms.CheckBox
        Me.Ch4 = New System.Windows.Forms.CheckBox
        Me.Ch3 = New System.Windows.Forms.CheckBox
        Me.Ch1 = New System.Windows.Forms.CheckBox
        Me.Ch2 = New System.Windows.Forms.CheckBox
        Me.BtToggle = New System.Windows.Forms.Button
        Me.BtClose = New System.Windows.Forms.Button
        Me.TxPatientCount = New System.Windows.Forms.TextBox
        Me.ChL = New System.Windows.Forms.CheckBox
        Me.ChK = New System.Windows.Forms.CheckBox
        Me.ChJ = New System.Windows.Forms.CheckBox
        Me.ChI = New System.Windows.Forms.CheckBox
        Me.ChG = New System.Windows.Forms.CheckBox
        Me.ChH = New System.Windows.Forms.CheckBox
        Me.CmIsHospice = New RalmeVio.bsComboBox
        Me.BsLabel3 = New RalmeVio.BsLabel
        Me.ChIsSupervising = New RalmeVio.BsCheckBox
        Me.TxRXNo = New RalmeVio.bsTextbox
        Me.BsLabel2 = New RalmeVio.BsLabel
        Me.BsLabel1 = New RalmeVio.BsLabel
        Me.TxUnitsOrDays = New RalmeVio.bsMask.bsDecimalTextBox
        Me.BsLabel10 = New RalmeVio.BsLabel
        Me.TxUnitsDollar = New RalmeVio.bsMask.bsDecimalTextBox
        Me.CmModif3 = New RalmeVio.spCmbModifier
        Me.BsFamilyPlan = New RalmeVio.BsLabel
        Me.TxFamilyPlan = New RalmeVio.bsTextbox
        Me.TxEMG = New RalmeVio.bsTextbox
        Me.Label4 = New RalmeVio.BsLabel
        Me.BsLabel8 = New RalmeVio.BsLabel
        Me.CmModif2 = New RalmeVio.spCmbModifier
        Me.CmServPlace = New RalmeVio.spCmbServPl
        Me.Label1 = New RalmeVio.BsLabel
        Me.CmModif4 = New RalmeVio.spCmbModifier
        Me.CmModif1 = New RalmeVio.spCmbModifier
        Me.TxDateFrom = New RalmeVio.bsMask.bsDateTextBox
        Me.TxDateTo = New RalmeVio.bsMask.bsDateTextBox
        Me.CmProcCode = New RalmeVio.vsCmProcCode
        Me.SuspendLayout()
        '
        'TxNote
        '
        Me.TxNote.Location = New System.Drawing.Point(67, 60)
        Me.TxNote.Name = "TxNote"
        Me.TxNote.Size = New System.Drawing.Size(242, 20)
        Me.TxNote.TabIndex = 23
        '
        'Ch6
        '
        Me.Ch6.AutoSize = True
        Me.Ch6.Location = New System.Drawing.Point(367, 0)
        Me.Ch6.Margin = New System.Windows.Forms.Padding(1)
        Me.Ch6.Name = "Ch6"
        Me.Ch6.Size = New System.Drawing.Size(15, 14)
        Me.Ch6.TabIndex = 8
        Me.Ch6.UseVisualStyleBackColor = True
        '
        'TxNDCUnits
        '
        Me.TxNDCUnits.Location = New System.Drawing.Point(67, 35)
        Me.TxNDCUnits.Name = "TxNDCUnits"
        Me.TxNDCUnits.Size = New System.Drawing.Size(101, 20)
        Me.TxNDCUnits.TabIndex = 17
        '
        'Ch5
        '
        Me.Ch5.AutoSize = True
        Me.Ch5.Location = New System.Drawing.Point(350, 0)
        Me.Ch5.Margin = New System.Windows.Forms.Padding(1)
        Me.Ch5.Name = "Ch5"
        Me.Ch5.Size = New System.Drawing.Size(15, 14)
        Me.Ch5.TabIndex = 7
        Me.Ch5.UseVisualStyleBackColor = True
        '
        'Ch4
        '
        Me.Ch4.AutoSize = True
        Me.Ch4.Location = New System.Drawing.Point(333, 0)
        Me.Ch4.Margin = New System.Windows.Forms.Padding(1)
        Me.Ch4.Name = "Ch4"
        Me.Ch4.Size = New System.Drawing.Size(15, 14)
        Me.Ch4.TabIndex = 6
        Me.Ch4.UseVisualStyleBackColor = True
        '
        'Ch3
        '
        Me.Ch3.AutoSize = True
        Me.Ch3.Location = New System.Drawing.Point(316, 0)
        Me.Ch3.Margin = New System.Windows.Forms.Padding(1)
        Me.Ch3.Name = "Ch3"
        Me.Ch3.Size = New System.Drawing.Size(15, 14)
        Me.Ch3.TabIndex = 5
        Me.Ch3.UseVisualStyleBackColor = True
        '
        'Ch1
        '
        Me.Ch1.AutoSize = True
        Me.Ch1.Location = New System.Drawing.Point(282, 0)
        Me.Ch1.Margin = New System.Windows.Forms.Padding(1)
        Me.Ch1.Name = "Ch1"
        Me.Ch1.Size = New System.Drawing.Size(15, 14)
        Me.Ch1.TabIndex = 3
        Me.Ch1.UseVisualStyleBackColor = True
        '
        'Ch2
        '
        Me.Ch2.AutoSize = True
        Me.Ch2.Location = New System.Drawing.Point(299, 0)
        Me.Ch2.Margin = New System.Windows.Forms.Padding(1)
        Me.Ch2.Name = "Ch2"
        Me.Ch2.Size = New System.Drawing.Size(15, 14)
        Me.Ch2.TabIndex = 4
        Me.Ch2.UseVisualStyleBackColor = True
        '
        'BtToggle
        '
        Me.BtToggle.BackColor = System.Drawing.SystemColors.Control
        Me.BtToggle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtToggle.Location = New System.Drawing.Point(768, 2)
        Me.BtToggle.Name = "BtToggle"
        Me.BtToggle.Size = New System.Drawing.Size(23, 23)
        Me.BtToggle.TabIndex = 15
        Me.BtToggle.Text = "..."
        Me.BtToggle.UseVisualStyleBackColor = False
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.SystemColors.Control
        Me.BtClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtClose.Image = My.Resources.Resources.BTDELETE_A_16x16_256
        Me.BtClose.Location = New System.Drawing.Point(797, 2)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(23, 23)
        Me.BtClose.TabIndex = 16
        Me.BtClose.TabStop = False
        Me.BtClose.UseVisualStyleBackColor = False
        '
        'TxPatientCount
        '
        Me.TxPatientCount.Location = New System.Drawing.Point(360, 60)
        Me.TxPatientCount.MaxLength = 2
        Me.TxPatientCount.Name = "TxPatientCount"
        Me.TxPatientCount.Size = New System.Drawing.Size(108, 20)
        Me.TxPatientCount.TabIndex = 24
        Me.TxPatientCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ChL
        '
        Me.ChL.AutoSize = True
        Me.ChL.Location = New System.Drawing.Point(367, 16)
        Me.ChL.Margin = New System.Windows.Forms.Padding(1)
        Me.ChL.Name = "ChL"
        Me.ChL.Size = New System.Drawing.Size(15, 14)
        Me.ChL.TabIndex = 223
        Me.ChL.UseVisualStyleBackColor = True
        '
        'ChK
        '
        Me.ChK.AutoSize = True
        Me.ChK.Location = New System.Drawing.Point(350, 16)
        Me.ChK.Margin = New System.Windows.Forms.Padding(1)
        Me.ChK.Name = "ChK"
        Me.ChK.Size = New System.Drawing.Size(15, 14)
        Me.ChK.TabIndex = 222
        Me.ChK.UseVisualStyleBackColor = True
        '
        'ChJ
        '
        Me.ChJ.AutoSize = True
        Me.ChJ.Location = New System.Drawing.Point(333, 16)
        Me.ChJ.Margin = New System.Windows.Forms.Padding(1)
        Me.ChJ.Name = "ChJ"
        Me.ChJ.Size = New System.Drawing.Size(15, 14)
        Me.ChJ.TabIndex = 221
        Me.ChJ.UseVisualStyleBackColor = True
        '
        'ChI
        '
        Me.ChI.AutoSize = True
        Me.ChI.Location = New System.Drawing.Point(316, 16)
        Me.ChI.Margin = New System.Windows.Forms.Padding(1)
        Me.ChI.Name = "ChI"
        Me.ChI.Size = New System.Drawing.Size(15, 14)
        Me.ChI.TabIndex = 220
        Me.ChI.UseVisualStyleBackColor = True
        '
        'ChG
        '
        Me.ChG.AutoSize = True
        Me.ChG.Location = New System.Drawing.Point(282, 16)
        Me.ChG.Margin = New System.Windows.Forms.Padding(1)
        Me.ChG.Name = "ChG"
        Me.ChG.Size = New System.Drawing.Size(15, 14)
        Me.ChG.TabIndex = 218
        Me.ChG.UseVisualStyleBackColor = True
        '
        'ChH
        '
        Me.ChH.AutoSize = True
        Me.ChH.Location = New System.Drawing.Point(299, 16)
        Me.ChH.Margin = New System.Windows.Forms.Padding(1)
        Me.ChH.Name = "ChH"
        Me.ChH.Size = New System.Drawing.Size(15, 14)
        Me.ChH.TabIndex = 219
        Me.ChH.UseVisualStyleBackColor = True
        '
        'CmIsHospice
        '
        Me.CmIsHospice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmIsHospice.FormattingEnabled = True
        Me.CmIsHospice.IsGreenEmptyAlways = False
        Me.CmIsHospice.IsMandatory = False
        Me.CmIsHospice.Items.AddRange(New Object() {"", "Yes", "No"})
        Me.CmIsHospice.Location = New System.Drawing.Point(702, 61)
        Me.CmIsHospice.Name = "CmIsHospice"
        Me.CmIsHospice.Size = New System.Drawing.Size(118, 21)
        Me.CmIsHospice.TabIndex = 226
        '
        'BsLabel3
        '
        Me.BsLabel3.AutoSize = True
        Me.BsLabel3.Location = New System.Drawing.Point(641, 64)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(46, 13)
        Me.BsLabel3.TabIndex = 225
        Me.BsLabel3.Text = "Hospice"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChIsSupervising
        '
        Me.ChIsSupervising.AutoSize = True
        Me.ChIsSupervising.Location = New System.Drawing.Point(492, 62)
        Me.ChIsSupervising.Name = "ChIsSupervising"
        Me.ChIsSupervising.Size = New System.Drawing.Size(81, 17)
        Me.ChIsSupervising.TabIndex = 224
        Me.ChIsSupervising.Text = "Supervising"
        Me.ChIsSupervising.UseVisualStyleBackColor = True
        '
        'TxRXNo
        '
        Me.TxRXNo.IsGreenEmptyAlways = False
        Me.TxRXNo.IsMandatory = False
        Me.TxRXNo.Location = New System.Drawing.Point(356, 35)
        Me.TxRXNo.Name = "TxRXNo"
        Me.TxRXNo.Size = New System.Drawing.Size(93, 20)
        Me.TxRXNo.TabIndex = 19
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Location = New System.Drawing.Point(319, 39)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(29, 13)
        Me.BsLabel2.TabIndex = 217
        Me.BsLabel2.Text = "RX#"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Location = New System.Drawing.Point(315, 64)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(36, 13)
        Me.BsLabel1.TabIndex = 216
        Me.BsLabel1.Text = "Pat. #"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxUnitsOrDays
        '
        Me.TxUnitsOrDays.ExcludeMaskFromValue = False
        Me.TxUnitsOrDays.InputMask = "####0.00"
        Me.TxUnitsOrDays.Location = New System.Drawing.Point(630, 3)
        Me.TxUnitsOrDays.Name = "TxUnitsOrDays"
        Me.TxUnitsOrDays.Size = New System.Drawing.Size(66, 20)
        Me.TxUnitsOrDays.TabIndex = 13
        Me.TxUnitsOrDays.Text = "    0.00"
        Me.TxUnitsOrDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxUnitsOrDays.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'BsLabel10
        '
        Me.BsLabel10.AutoSize = True
        Me.BsLabel10.Location = New System.Drawing.Point(31, 64)
        Me.BsLabel10.Name = "BsLabel10"
        Me.BsLabel10.Size = New System.Drawing.Size(30, 13)
        Me.BsLabel10.TabIndex = 214
        Me.BsLabel10.Text = "Note"
        Me.BsLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxUnitsDollar
        '
        Me.TxUnitsDollar.ExcludeMaskFromValue = False
        Me.TxUnitsDollar.InputMask = "###,###.00"
        Me.TxUnitsDollar.Location = New System.Drawing.Point(702, 3)
        Me.TxUnitsDollar.Name = "TxUnitsDollar"
        Me.TxUnitsDollar.Size = New System.Drawing.Size(60, 20)
        Me.TxUnitsDollar.TabIndex = 14
        Me.TxUnitsDollar.Text = "       .00"
        Me.TxUnitsDollar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxUnitsDollar.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'CmModif3
        '
        Me.CmModif3.AllowAddItem = True
        Me.CmModif3.AllowAllProviders = False
        Me.CmModif3.AllowDrop = True
        Me.CmModif3.AllowEditItem = False
        Me.CmModif3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModif3.IntegralHeight = False
        Me.CmModif3.IsGreenEmptyAlways = False
        Me.CmModif3.IsMandatory = False
        Me.CmModif3.Location = New System.Drawing.Point(506, 3)
        Me.CmModif3.Name = "CmModif3"
        Me.CmModif3.Size = New System.Drawing.Size(58, 21)
        Me.CmModif3.TabIndex = 11
        Me.CmModif3.Text = "SpCmbModifier2"
        '
        'BsFamilyPlan
        '
        Me.BsFamilyPlan.AutoSize = True
        Me.BsFamilyPlan.Location = New System.Drawing.Point(627, 39)
        Me.BsFamilyPlan.Name = "BsFamilyPlan"
        Me.BsFamilyPlan.Size = New System.Drawing.Size(60, 13)
        Me.BsFamilyPlan.TabIndex = 25
        Me.BsFamilyPlan.Text = "Family Plan"
        Me.BsFamilyPlan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxFamilyPlan
        '
        Me.TxFamilyPlan.IsGreenEmptyAlways = False
        Me.TxFamilyPlan.IsMandatory = False
        Me.TxFamilyPlan.Location = New System.Drawing.Point(692, 35)
        Me.TxFamilyPlan.Name = "TxFamilyPlan"
        Me.TxFamilyPlan.Size = New System.Drawing.Size(128, 20)
        Me.TxFamilyPlan.TabIndex = 21
        '
        'TxEMG
        '
        Me.TxEMG.IsGreenEmptyAlways = False
        Me.TxEMG.IsMandatory = False
        Me.TxEMG.Location = New System.Drawing.Point(492, 35)
        Me.TxEMG.Name = "TxEMG"
        Me.TxEMG.Size = New System.Drawing.Size(129, 20)
        Me.TxEMG.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(455, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 189
        Me.Label4.Text = "EMG"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel8
        '
        Me.BsLabel8.AutoSize = True
        Me.BsLabel8.Location = New System.Drawing.Point(4, 39)
        Me.BsLabel8.Name = "BsLabel8"
        Me.BsLabel8.Size = New System.Drawing.Size(57, 13)
        Me.BsLabel8.TabIndex = 213
        Me.BsLabel8.Text = "NDC Units"
        Me.BsLabel8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmModif2
        '
        Me.CmModif2.AllowAddItem = True
        Me.CmModif2.AllowAllProviders = False
        Me.CmModif2.AllowDrop = True
        Me.CmModif2.AllowEditItem = False
        Me.CmModif2.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModif2.IntegralHeight = False
        Me.CmModif2.IsGreenEmptyAlways = False
        Me.CmModif2.IsMandatory = False
        Me.CmModif2.Location = New System.Drawing.Point(446, 3)
        Me.CmModif2.Name = "CmModif2"
        Me.CmModif2.Size = New System.Drawing.Size(58, 21)
        Me.CmModif2.TabIndex = 10
        Me.CmModif2.Text = "SpCmbModifier3"
        '
        'CmServPlace
        '
        Me.CmServPlace.AllowAddItem = False
        Me.CmServPlace.AllowAllProviders = False
        Me.CmServPlace.AllowDrop = True
        Me.CmServPlace.AllowEditItem = False
        Me.CmServPlace.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmServPlace.IntegralHeight = False
        Me.CmServPlace.IsGreenEmptyAlways = False
        Me.CmServPlace.IsMandatory = False
        Me.CmServPlace.Location = New System.Drawing.Point(231, 35)
        Me.CmServPlace.Name = "CmServPlace"
        Me.CmServPlace.Size = New System.Drawing.Size(78, 21)
        Me.CmServPlace.TabIndex = 18
        Me.CmServPlace.Text = "CmServPl"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(195, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 188
        Me.Label1.Text = "PoS"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmModif4
        '
        Me.CmModif4.AllowAddItem = True
        Me.CmModif4.AllowAllProviders = False
        Me.CmModif4.AllowDrop = True
        Me.CmModif4.AllowEditItem = False
        Me.CmModif4.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModif4.IntegralHeight = False
        Me.CmModif4.IsGreenEmptyAlways = False
        Me.CmModif4.IsMandatory = False
        Me.CmModif4.Location = New System.Drawing.Point(566, 3)
        Me.CmModif4.Name = "CmModif4"
        Me.CmModif4.Size = New System.Drawing.Size(58, 21)
        Me.CmModif4.TabIndex = 12
        Me.CmModif4.Text = "SpCmbModifier4"
        '
        'CmModif1
        '
        Me.CmModif1.AllowAddItem = True
        Me.CmModif1.AllowAllProviders = False
        Me.CmModif1.AllowDrop = True
        Me.CmModif1.AllowEditItem = False
        Me.CmModif1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmModif1.IntegralHeight = False
        Me.CmModif1.IsGreenEmptyAlways = False
        Me.CmModif1.IsMandatory = False
        Me.CmModif1.Location = New System.Drawing.Point(386, 3)
        Me.CmModif1.Name = "CmModif1"
        Me.CmModif1.Size = New System.Drawing.Size(58, 21)
        Me.CmModif1.TabIndex = 9
        Me.CmModif1.Text = "SpCmbModifier1"
        '
        'TxDateFrom
        '
        Me.TxDateFrom.ExcludeMaskFromValue = False
        Me.TxDateFrom.IsGreenEmptyAlways = False
        Me.TxDateFrom.IsMandatory = False
        Me.TxDateFrom.Location = New System.Drawing.Point(3, 3)
        Me.TxDateFrom.Name = "TxDateFrom"
        Me.TxDateFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxDateFrom.TabIndex = 0
        Me.TxDateFrom.Text = "01-23-2004"
        Me.TxDateFrom.Value = New Date(2004, 1, 23, 21, 3, 12, 859)
        '
        'TxDateTo
        '
        Me.TxDateTo.ExcludeMaskFromValue = False
        Me.TxDateTo.IsGreenEmptyAlways = False
        Me.TxDateTo.IsMandatory = False
        Me.TxDateTo.Location = New System.Drawing.Point(79, 3)
        Me.TxDateTo.Name = "TxDateTo"
        Me.TxDateTo.Size = New System.Drawing.Size(70, 20)
        Me.TxDateTo.TabIndex = 1
        Me.TxDateTo.Text = "01-23-2004"
        Me.TxDateTo.Value = New Date(2004, 1, 23, 21, 3, 12, 859)
        '
        'CmProcCode
        '
        Me.CmProcCode.AllowDrop = True
        Me.CmProcCode.Location = New System.Drawing.Point(155, 3)
        Me.CmProcCode.Name = "CmProcCode"
        Me.CmProcCode.Size = New System.Drawing.Size(123, 21)
        Me.CmProcCode.TabIndex = 2
        Me.CmProcCode.Value = 0
        '
        'CtlServiceLine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CmIsHospice)
        Me.Controls.Add(Me.BsLabel3)
        Me.Controls.Add(Me.ChIsSupervising)
        Me.Controls.Add(Me.ChL)
        Me.Controls.Add(Me.ChK)
        Me.Controls.Add(Me.ChJ)
        Me.Controls.Add(Me.ChI)
        Me.Controls.Add(Me.ChG)
        Me.Controls.Add(Me.ChH)
        Me.Controls.Add(Me.TxRXNo)
        Me.Controls.Add(Me.BsLabel2)
        Me.Controls.Add(Me.TxPatientCount)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.TxUnitsOrDays)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.BtToggle)
        Me.Controls.Add(Me.TxNote)
        Me.Controls.Add(Me.Ch6)
        Me.Controls.Add(Me.BsLabel10)
        Me.Controls.Add(Me.TxUnitsDollar)
        Me.Controls.Add(Me.CmModif3)
        Me.Controls.Add(Me.BsFamilyPlan)
        Me.Controls.Add(Me.TxNDCUnits)
        Me.Controls.Add(Me.TxFamilyPlan)
        Me.Controls.Add(Me.Ch5)
        Me.Controls.Add(Me.TxEMG)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BsLabel8)
        Me.Controls.Add(Me.Ch4)
        Me.Controls.Add(Me.CmModif2)
        Me.Controls.Add(Me.CmServPlace)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmModif4)
        Me.Controls.Add(Me.CmModif1)
        Me.Controls.Add(Me.Ch3)
        Me.Controls.Add(Me.TxDateFrom)
        Me.Controls.Add(Me.Ch1)
        Me.Controls.Add(Me.Ch2)
        Me.Controls.Add(Me.TxDateTo)
        Me.Controls.Add(Me.CmProcCode)
        Me.Margin = New System.Windows.Forms.Padding(1)
        Me.Name = "CtlServiceLine"
        Me.Size = New System.Drawing.Size(825, 32)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxNote As System.Windows.Forms.TextBox
    Friend WithEvents Ch6 As System.Windows.Forms.CheckBox
    Friend WithEvents BsLabel10 As BsLabel
    Friend WithEvents TxUnitsDollar As bsMask.bsDecimalTextBox
    Friend WithEvents CmModif3 As spCmbModifier
    Friend WithEvents BsFamilyPlan As BsLabel
    Friend WithEvents TxNDCUnits As System.Windows.Forms.TextBox
    Friend WithEvents TxFamilyPlan As bsTextbox
    Friend WithEvents Ch5 As System.Windows.Forms.CheckBox
    Friend WithEvents TxEMG As bsTextbox
    Friend WithEvents Label4 As BsLabel
    Friend WithEvents BsLabel8 As BsLabel
    Friend WithEvents Ch4 As System.Windows.Forms.CheckBox
    Friend WithEvents CmModif2 As spCmbModifier
    Friend WithEvents CmServPlace As spCmbServPl
    Friend WithEvents Label1 As BsLabel
    Friend WithEvents CmModif4 As spCmbModifier
    Friend WithEvents CmModif1 As spCmbModifier
    Friend WithEvents Ch3 As System.Windows.Forms.CheckBox
    Friend WithEvents TxDateFrom As bsMask.bsDateTextBox
    Friend WithEvents Ch1 As System.Windows.Forms.CheckBox
    Friend WithEvents Ch2 As System.Windows.Forms.CheckBox
    Friend WithEvents TxDateTo As bsMask.bsDateTextBox
    Friend WithEvents CmProcCode As vsCmProcCode
    Friend WithEvents BtToggle As System.Windows.Forms.Button
    Friend WithEvents BtClose As System.Windows.Forms.Button
    Friend WithEvents TxUnitsOrDays As bsMask.bsDecimalTextBox
    Friend WithEvents TxPatientCount As System.Windows.Forms.TextBox
    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents TxRXNo As bsTextbox
    Friend WithEvents ChL As System.Windows.Forms.CheckBox
    Friend WithEvents ChK As System.Windows.Forms.CheckBox
    Friend WithEvents ChJ As System.Windows.Forms.CheckBox
    Friend WithEvents ChI As System.Windows.Forms.CheckBox
    Friend WithEvents ChG As System.Windows.Forms.CheckBox
    Friend WithEvents ChH As System.Windows.Forms.CheckBox
    Friend WithEvents ChIsSupervising As BsCheckBox
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents CmIsHospice As RalmeVio.bsComboBox

End Class
