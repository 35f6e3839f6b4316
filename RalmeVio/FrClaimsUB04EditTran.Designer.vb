Partial Class FrClaimsUB04EditTran
    Inherits RalmeVio.bsFormEdit

    'Overrides sub Dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrClaimsUB04EditTran))
        Me.Label3 = New RalmeVio.BsLabel()
        Me.Label2 = New RalmeVio.BsLabel()
        Me.TxDateFrom = New RalmeVio.bsMask.bsDateTextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New RalmeVio.BsLabel()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.CmDiagnos1 = New RalmeVio.vsCmDiagnos()
        Me.TxUnitsOrDays = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.TxUnitsDlr = New RalmeVio.bsMask.bsDecimalTextBox()
        Me.Label12 = New RalmeVio.BsLabel()
        Me.CmDiagnos2 = New RalmeVio.vsCmDiagnos()
        Me.CmDiagnos3 = New RalmeVio.vsCmDiagnos()
        Me.CmDiagnos4 = New RalmeVio.vsCmDiagnos()
        Me.CmDiagnos5 = New RalmeVio.vsCmDiagnos()
        Me.CmDiagnos6 = New RalmeVio.vsCmDiagnos()
        Me.BsLabel14 = New RalmeVio.BsLabel()
        Me.BsLabel1 = New RalmeVio.BsLabel()
        Me.BsLabel13 = New RalmeVio.BsLabel()
        Me.BsLabel12 = New RalmeVio.BsLabel()
        Me.BsLabel11 = New RalmeVio.BsLabel()
        Me.BsLabel10 = New RalmeVio.BsLabel()
        Me.CmUBRev = New RalmeVio.spCmbUBRevs()
        Me.CmHPPS = New RalmeVio.spCmbUBCodes()
        Me.Label15 = New RalmeVio.BsLabel()
        Me.BsLabel2 = New RalmeVio.BsLabel()
        Me.CmModif2 = New RalmeVio.spCmbModifier()
        Me.CmModif3 = New RalmeVio.spCmbModifier()
        Me.CmModif1 = New RalmeVio.spCmbModifier()
        Me.BsLabel3 = New RalmeVio.BsLabel()
        Me.Label10 = New RalmeVio.BsLabel()
        Me.Label8 = New RalmeVio.BsLabel()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(487, 185)
        Me.BtCancel.TabIndex = 24
        '
        'BtSave
        '
        Me.BtSave.Location = New System.Drawing.Point(392, 185)
        Me.BtSave.TabIndex = 23
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Diagnosis"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(437, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Units or Days"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxDateFrom
        '
        Me.TxDateFrom.ExcludeMaskFromValue = False
        Me.TxDateFrom.IsGreenEmptyAlways = False
        Me.TxDateFrom.IsMandatory = False
        Me.TxDateFrom.Location = New System.Drawing.Point(90, 15)
        Me.TxDateFrom.Name = "TxDateFrom"
        Me.TxDateFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxDateFrom.TabIndex = 1
        Me.TxDateFrom.Text = "12/30/1899"
        Me.TxDateFrom.Value = New Date(2004, 1, 23, 21, 3, 12, 859)
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(15, 105)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(552, 5)
        Me.GroupBox3.TabIndex = 10
        Me.GroupBox3.TabStop = False
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(15, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(65, 20)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Date"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 10)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(572, 170)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'CmDiagnos1
        '
        Me.CmDiagnos1.AllowDrop = True
        Me.CmDiagnos1.Location = New System.Drawing.Point(90, 45)
        Me.CmDiagnos1.Name = "CmDiagnos1"
        Me.CmDiagnos1.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos1.TabIndex = 2
        Me.CmDiagnos1.Value = 0
        '
        'TxUnitsOrDays
        '
        Me.TxUnitsOrDays.ExcludeMaskFromValue = False
        Me.TxUnitsOrDays.InputMask = "######0.00"
        Me.TxUnitsOrDays.Location = New System.Drawing.Point(507, 120)
        Me.TxUnitsOrDays.Name = "TxUnitsOrDays"
        Me.TxUnitsOrDays.Size = New System.Drawing.Size(60, 20)
        Me.TxUnitsOrDays.TabIndex = 13
        Me.TxUnitsOrDays.Text = "      0.00"
        Me.TxUnitsOrDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxUnitsOrDays.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxUnitsDlr
        '
        Me.TxUnitsDlr.ExcludeMaskFromValue = False
        Me.TxUnitsDlr.InputMask = "###0.00"
        Me.TxUnitsDlr.Location = New System.Drawing.Point(507, 145)
        Me.TxUnitsDlr.Name = "TxUnitsDlr"
        Me.TxUnitsDlr.Size = New System.Drawing.Size(60, 20)
        Me.TxUnitsDlr.TabIndex = 14
        Me.TxUnitsDlr.Text = "   0.00"
        Me.TxUnitsDlr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxUnitsDlr.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(437, 145)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(75, 20)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Units $"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmDiagnos2
        '
        Me.CmDiagnos2.AllowDrop = True
        Me.CmDiagnos2.Location = New System.Drawing.Point(220, 45)
        Me.CmDiagnos2.Name = "CmDiagnos2"
        Me.CmDiagnos2.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos2.TabIndex = 3
        Me.CmDiagnos2.Value = 0
        '
        'CmDiagnos3
        '
        Me.CmDiagnos3.AllowDrop = True
        Me.CmDiagnos3.Location = New System.Drawing.Point(350, 45)
        Me.CmDiagnos3.Name = "CmDiagnos3"
        Me.CmDiagnos3.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos3.TabIndex = 4
        Me.CmDiagnos3.Value = 0
        '
        'CmDiagnos4
        '
        Me.CmDiagnos4.AllowDrop = True
        Me.CmDiagnos4.Location = New System.Drawing.Point(90, 70)
        Me.CmDiagnos4.Name = "CmDiagnos4"
        Me.CmDiagnos4.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos4.TabIndex = 5
        Me.CmDiagnos4.Value = 0
        '
        'CmDiagnos5
        '
        Me.CmDiagnos5.AllowDrop = True
        Me.CmDiagnos5.Location = New System.Drawing.Point(220, 70)
        Me.CmDiagnos5.Name = "CmDiagnos5"
        Me.CmDiagnos5.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos5.TabIndex = 6
        Me.CmDiagnos5.Value = 0
        '
        'CmDiagnos6
        '
        Me.CmDiagnos6.AllowDrop = True
        Me.CmDiagnos6.Location = New System.Drawing.Point(350, 70)
        Me.CmDiagnos6.Name = "CmDiagnos6"
        Me.CmDiagnos6.Size = New System.Drawing.Size(105, 21)
        Me.CmDiagnos6.TabIndex = 7
        Me.CmDiagnos6.Value = 0
        '
        'BsLabel14
        '
        Me.BsLabel14.Location = New System.Drawing.Point(335, 70)
        Me.BsLabel14.Name = "BsLabel14"
        Me.BsLabel14.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel14.TabIndex = 0
        Me.BsLabel14.Text = "6"
        Me.BsLabel14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel1
        '
        Me.BsLabel1.Location = New System.Drawing.Point(205, 70)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "5"
        Me.BsLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel13
        '
        Me.BsLabel13.Location = New System.Drawing.Point(75, 70)
        Me.BsLabel13.Name = "BsLabel13"
        Me.BsLabel13.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel13.TabIndex = 0
        Me.BsLabel13.Text = "4"
        Me.BsLabel13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel12
        '
        Me.BsLabel12.Location = New System.Drawing.Point(335, 45)
        Me.BsLabel12.Name = "BsLabel12"
        Me.BsLabel12.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel12.TabIndex = 0
        Me.BsLabel12.Text = "3"
        Me.BsLabel12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel11
        '
        Me.BsLabel11.Location = New System.Drawing.Point(205, 45)
        Me.BsLabel11.Name = "BsLabel11"
        Me.BsLabel11.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel11.TabIndex = 0
        Me.BsLabel11.Text = "2"
        Me.BsLabel11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel10
        '
        Me.BsLabel10.Location = New System.Drawing.Point(75, 45)
        Me.BsLabel10.Name = "BsLabel10"
        Me.BsLabel10.Size = New System.Drawing.Size(15, 20)
        Me.BsLabel10.TabIndex = 0
        Me.BsLabel10.Text = "1"
        Me.BsLabel10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmUBRev
        '
        Me.CmUBRev.AllowAddItem = False
        Me.CmUBRev.AllowAllProviders = False
        Me.CmUBRev.AllowDrop = True
        Me.CmUBRev.AllowEditItem = False
        Me.CmUBRev.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmUBRev.IntegralHeight = False
        Me.CmUBRev.IsGreenEmptyAlways = False
        Me.CmUBRev.IsMandatory = False
        Me.CmUBRev.Location = New System.Drawing.Point(90, 120)
        Me.CmUBRev.Name = "CmUBRev"
        Me.CmUBRev.Size = New System.Drawing.Size(105, 21)
        Me.CmUBRev.TabIndex = 11
        '
        'CmHPPS
        '
        Me.CmHPPS.AllowAddItem = False
        Me.CmHPPS.AllowAllProviders = False
        Me.CmHPPS.AllowDrop = True
        Me.CmHPPS.AllowEditItem = False
        Me.CmHPPS.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmHPPS.IntegralHeight = False
        Me.CmHPPS.IsGreenEmptyAlways = False
        Me.CmHPPS.IsMandatory = False
        Me.CmHPPS.Location = New System.Drawing.Point(250, 120)
        Me.CmHPPS.Name = "CmHPPS"
        Me.CmHPPS.Size = New System.Drawing.Size(70, 21)
        Me.CmHPPS.TabIndex = 12
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(210, 120)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 20)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "HPPS"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel2
        '
        Me.BsLabel2.Location = New System.Drawing.Point(29, 120)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(58, 20)
        Me.BsLabel2.TabIndex = 0
        Me.BsLabel2.Text = "Revenue"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.CmModif2.Location = New System.Drawing.Point(220, 145)
        Me.CmModif2.Name = "CmModif2"
        Me.CmModif2.Size = New System.Drawing.Size(70, 21)
        Me.CmModif2.TabIndex = 29
        Me.CmModif2.Text = "SpCmbModifier3"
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
        Me.CmModif3.Location = New System.Drawing.Point(350, 145)
        Me.CmModif3.Name = "CmModif3"
        Me.CmModif3.Size = New System.Drawing.Size(70, 21)
        Me.CmModif3.TabIndex = 30
        Me.CmModif3.Text = "SpCmbModifier2"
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
        Me.CmModif1.Location = New System.Drawing.Point(90, 145)
        Me.CmModif1.Name = "CmModif1"
        Me.CmModif1.Size = New System.Drawing.Size(70, 21)
        Me.CmModif1.TabIndex = 28
        Me.CmModif1.Text = "SpCmbModifier1"
        '
        'BsLabel3
        '
        Me.BsLabel3.Location = New System.Drawing.Point(29, 145)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(55, 20)
        Me.BsLabel3.TabIndex = 25
        Me.BsLabel3.Text = "Modifier 1"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(159, 145)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 20)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Modifier 2"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(289, 145)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 20)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Modifier 3"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrClaimsUB04EditTran
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(582, 213)
        Me.Controls.Add(Me.CmModif2)
        Me.Controls.Add(Me.CmModif3)
        Me.Controls.Add(Me.CmModif1)
        Me.Controls.Add(Me.BsLabel3)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.CmUBRev)
        Me.Controls.Add(Me.CmHPPS)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.BsLabel2)
        Me.Controls.Add(Me.BsLabel14)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.BsLabel13)
        Me.Controls.Add(Me.BsLabel12)
        Me.Controls.Add(Me.BsLabel11)
        Me.Controls.Add(Me.BsLabel10)
        Me.Controls.Add(Me.CmDiagnos6)
        Me.Controls.Add(Me.CmDiagnos5)
        Me.Controls.Add(Me.CmDiagnos4)
        Me.Controls.Add(Me.CmDiagnos3)
        Me.Controls.Add(Me.CmDiagnos2)
        Me.Controls.Add(Me.TxUnitsDlr)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TxUnitsOrDays)
        Me.Controls.Add(Me.CmDiagnos1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.TxDateFrom)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrClaimsUB04EditTran"
        Me.Controls.SetChildIndex(Me.SpBox1, 0)
        Me.Controls.SetChildIndex(Me.Label9, 0)
        Me.Controls.SetChildIndex(Me.TxDateFrom, 0)
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.CmDiagnos1, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtSave, 0)
        Me.Controls.SetChildIndex(Me.TxUnitsOrDays, 0)
        Me.Controls.SetChildIndex(Me.Label12, 0)
        Me.Controls.SetChildIndex(Me.TxUnitsDlr, 0)
        Me.Controls.SetChildIndex(Me.CmDiagnos2, 0)
        Me.Controls.SetChildIndex(Me.CmDiagnos3, 0)
        Me.Controls.SetChildIndex(Me.CmDiagnos4, 0)
        Me.Controls.SetChildIndex(Me.CmDiagnos5, 0)
        Me.Controls.SetChildIndex(Me.CmDiagnos6, 0)
        Me.Controls.SetChildIndex(Me.BsLabel10, 0)
        Me.Controls.SetChildIndex(Me.BsLabel11, 0)
        Me.Controls.SetChildIndex(Me.BsLabel12, 0)
        Me.Controls.SetChildIndex(Me.BsLabel13, 0)
        Me.Controls.SetChildIndex(Me.BsLabel1, 0)
        Me.Controls.SetChildIndex(Me.BsLabel14, 0)
        Me.Controls.SetChildIndex(Me.BsLabel2, 0)
        Me.Controls.SetChildIndex(Me.Label15, 0)
        Me.Controls.SetChildIndex(Me.CmHPPS, 0)
        Me.Controls.SetChildIndex(Me.CmUBRev, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.BsLabel3, 0)
        Me.Controls.SetChildIndex(Me.CmModif1, 0)
        Me.Controls.SetChildIndex(Me.CmModif3, 0)
        Me.Controls.SetChildIndex(Me.CmModif2, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmDiagnos5 As RalmeVio.vsCmDiagnos
    Friend WithEvents CmDiagnos6 As RalmeVio.vsCmDiagnos
    Friend WithEvents BsLabel14 As RalmeVio.BsLabel
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents BsLabel13 As RalmeVio.BsLabel
    Friend WithEvents BsLabel12 As RalmeVio.BsLabel
    Friend WithEvents BsLabel11 As RalmeVio.BsLabel
    Friend WithEvents BsLabel10 As RalmeVio.BsLabel
    Friend WithEvents CmUBRev As RalmeVio.spCmbUBRevs
    Friend WithEvents CmHPPS As RalmeVio.spCmbUBCodes
    Friend WithEvents Label15 As RalmeVio.BsLabel
    Friend WithEvents BsLabel2 As RalmeVio.BsLabel
    Friend WithEvents CmModif2 As RalmeVio.spCmbModifier
    Friend WithEvents CmModif3 As RalmeVio.spCmbModifier
    Friend WithEvents CmModif1 As RalmeVio.spCmbModifier
    Friend WithEvents BsLabel3 As RalmeVio.BsLabel
    Friend WithEvents Label10 As RalmeVio.BsLabel
    Friend WithEvents Label8 As RalmeVio.BsLabel
    Friend WithEvents Label2 As RalmeVio.BsLabel
    Friend WithEvents Label3 As RalmeVio.BsLabel
    Friend WithEvents Label9 As RalmeVio.BsLabel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As RalmeVio.BsLabel
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents TxDateFrom As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxUnitsOrDays As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxUnitsDlr As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents Label12 As RalmeVio.BsLabel
    Friend WithEvents CmDiagnos1 As RalmeVio.vsCmDiagnos
    Friend WithEvents CmDiagnos2 As RalmeVio.vsCmDiagnos
    Friend WithEvents CmDiagnos3 As RalmeVio.vsCmDiagnos
    Friend WithEvents CmDiagnos4 As RalmeVio.vsCmDiagnos

End Class
