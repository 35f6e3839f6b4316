<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrDocsSelectPat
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
  Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents BtNext As bsBtNext
  'Обратите внимание: следующая процедура является обязательной для конструктора форм Windows Forms
  'Для ее изменения используйте конструктор форм Windows Form.  
  'Не изменяйте ее в редакторе исходного кода.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrDocsSelectPat))
    Me.PcUgol = New System.Windows.Forms.PictureBox()
    Me.BxGrid = New RalmeVio.spBox()
    Me.Grid1 = New RalmeVio.bsDataGrid()
    Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
    Me.BtClose = New RalmeVio.bsBtClose()
    Me.BtNext = New RalmeVio.bsBtNext()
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
    Me.BxGrid.Location = New System.Drawing.Point(5, 5)
    Me.BxGrid.Name = "BxGrid"
    Me.BxGrid.Size = New System.Drawing.Size(543, 230)
    Me.BxGrid.TabIndex = 0
    Me.BxGrid.TabStop = False
    '
    'Grid1
    '
    Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
    Me.Grid1.CaptionVisible = False
    Me.Grid1.DataMember = ""
    Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.Grid1.Location = New System.Drawing.Point(10, 10)
    Me.Grid1.Name = "Grid1"
    Me.Grid1.ReadOnly = True
    Me.Grid1.Size = New System.Drawing.Size(531, 220)
    Me.Grid1.TabIndex = 1
    Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
    Me.Grid1.TopRowIndex = -1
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
    Me.BtClose.Location = New System.Drawing.Point(460, 240)
    Me.BtClose.Name = "BtClose"
    Me.BtClose.Size = New System.Drawing.Size(90, 25)
    Me.BtClose.TabIndex = 91
    Me.BtClose.Text = "&Close"
    '
    'BtNext
    '
    Me.BtNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.BtNext.Location = New System.Drawing.Point(365, 240)
    Me.BtNext.Name = "BtNext"
    Me.BtNext.Size = New System.Drawing.Size(90, 25)
    Me.BtNext.TabIndex = 90
    Me.BtNext.Text = "&Next"
    '
    'FrDocsSelectPat
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.BtClose
    Me.ClientSize = New System.Drawing.Size(553, 268)
    Me.Controls.Add(Me.BtNext)
    Me.Controls.Add(Me.BtClose)
    Me.Controls.Add(Me.PcUgol)
    Me.Controls.Add(Me.Grid1)
    Me.Controls.Add(Me.BxGrid)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.MinimumSize = New System.Drawing.Size(390, 115)
    Me.Name = "FrDocsSelectPat"
    CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
