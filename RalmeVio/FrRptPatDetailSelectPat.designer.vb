<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRptPatDetailSelectPat
  Inherits bsFormRf

  'Форма переопределяет dispose для очистки списка компонентов.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Является обязательной для конструктора форм Windows Forms
  Private components As System.ComponentModel.IContainer

  Friend WithEvents PcUgol As System.Windows.Forms.PictureBox
  Friend WithEvents BxGrid As spBox
  Friend WithEvents Grid1 As bsDataGrid
  Friend WithEvents BtClose As bsBtClose
  Friend WithEvents BtOk As bsBtOk
  Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
  'Обратите внимание: следующая процедура является обязательной для конструктора форм Windows Forms
  'Для ее изменения используйте конструктор форм Windows Form.  
  'Не изменяйте ее в редакторе исходного кода.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRptPatDetailSelectPat))
    Me.PcUgol = New System.Windows.Forms.PictureBox()
    Me.BxGrid = New RalmeVio.spBox()
    Me.Grid1 = New RalmeVio.bsDataGrid()
    Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle()
    Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
    Me.BtClose = New RalmeVio.bsBtClose()
    Me.BtOk = New RalmeVio.bsBtOk()
    CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'PcUgol
    '
    Me.PcUgol.Location = New System.Drawing.Point(845, 525)
    Me.PcUgol.Name = "PcUgol"
    Me.PcUgol.Size = New System.Drawing.Size(16, 16)
    Me.PcUgol.TabIndex = 0
    Me.PcUgol.TabStop = False
    '
    'BxGrid
    '
    Me.BxGrid.Location = New System.Drawing.Point(2, -2)
    Me.BxGrid.Name = "BxGrid"
    Me.BxGrid.Size = New System.Drawing.Size(543, 237)
    Me.BxGrid.TabIndex = 0
    Me.BxGrid.TabStop = False
    '
    'Grid1
    '
    Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
    Me.Grid1.CaptionVisible = False
    Me.Grid1.DataMember = ""
    Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.Grid1.Location = New System.Drawing.Point(5, 10)
    Me.Grid1.Name = "Grid1"
    Me.Grid1.ReadOnly = True
    Me.Grid1.Size = New System.Drawing.Size(531, 220)
    Me.Grid1.TabIndex = 1
    Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle2, Me.DataGridTableStyle1})
    Me.Grid1.TopRowIndex = -1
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
    'BtClose
    '
    Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtClose.Location = New System.Drawing.Point(455, 240)
    Me.BtClose.Name = "BtClose"
    Me.BtClose.Size = New System.Drawing.Size(90, 25)
    Me.BtClose.TabIndex = 91
    Me.BtClose.Text = "&Close"
    '
    'BtOk
    '
    Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtOk.Location = New System.Drawing.Point(8, 240)
    Me.BtOk.Name = "BtOk"
    Me.BtOk.Size = New System.Drawing.Size(90, 25)
    Me.BtOk.TabIndex = 90
    Me.BtOk.Text = "&Ok"
    '
    'FrRptPatDetailSelectPat
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.BtClose
    Me.ClientSize = New System.Drawing.Size(597, 268)
    Me.Controls.Add(Me.BtOk)
    Me.Controls.Add(Me.BtClose)
    Me.Controls.Add(Me.PcUgol)
    Me.Controls.Add(Me.Grid1)
    Me.Controls.Add(Me.BxGrid)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.MinimumSize = New System.Drawing.Size(390, 115)
    Me.Name = "FrRptPatDetailSelectPat"
    CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
