<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrSelectPushProcs
    Inherits bsFormRf

    'Форма переопределяет dispose для очистки списка компонентов.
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

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrSelectPushProcs))
        Me.BsLabel6 = New bsLabel()
        Me.BsLabel5 = New bsLabel()
        Me.BsLabel4 = New bsLabel()
        Me.BsLabel3 = New bsLabel()
        Me.BsLabel2 = New bsLabel()
        Me.CmProcCode6 = New RalmeVio.vsCmProcCode()
        Me.CmProcCode5 = New RalmeVio.vsCmProcCode()
        Me.CmProcCode4 = New RalmeVio.vsCmProcCode()
        Me.CmProcCode3 = New RalmeVio.vsCmProcCode()
        Me.CmProcCode2 = New RalmeVio.vsCmProcCode()
        Me.CmProcCode1 = New RalmeVio.vsCmProcCode()
        Me.Label7 = New bsLabel()
        Me.BsLabel22 = New bsLabel()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.SuspendLayout()
        '
        'BsLabel6
        '
        Me.BsLabel6.Location = New System.Drawing.Point(35, 197)
        Me.BsLabel6.Name = "BsLabel6"
        Me.BsLabel6.Size = New System.Drawing.Size(17, 20)
        Me.BsLabel6.TabIndex = 74
        Me.BsLabel6.Text = "6"
        Me.BsLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel5
        '
        Me.BsLabel5.Location = New System.Drawing.Point(35, 167)
        Me.BsLabel5.Name = "BsLabel5"
        Me.BsLabel5.Size = New System.Drawing.Size(17, 20)
        Me.BsLabel5.TabIndex = 75
        Me.BsLabel5.Text = "5"
        Me.BsLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel4
        '
        Me.BsLabel4.Location = New System.Drawing.Point(35, 137)
        Me.BsLabel4.Name = "BsLabel4"
        Me.BsLabel4.Size = New System.Drawing.Size(17, 20)
        Me.BsLabel4.TabIndex = 76
        Me.BsLabel4.Text = "4"
        Me.BsLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel3
        '
        Me.BsLabel3.Location = New System.Drawing.Point(35, 107)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(17, 20)
        Me.BsLabel3.TabIndex = 71
        Me.BsLabel3.Text = "3"
        Me.BsLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel2
        '
        Me.BsLabel2.Location = New System.Drawing.Point(35, 77)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(17, 20)
        Me.BsLabel2.TabIndex = 72
        Me.BsLabel2.Text = "2"
        Me.BsLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmProcCode6
        '
        Me.CmProcCode6.AllowDrop = True
        Me.CmProcCode6.Location = New System.Drawing.Point(54, 197)
        Me.CmProcCode6.Name = "CmProcCode6"
        Me.CmProcCode6.Size = New System.Drawing.Size(115, 21)
        Me.CmProcCode6.TabIndex = 6
        Me.CmProcCode6.Value = 0
        '
        'CmProcCode5
        '
        Me.CmProcCode5.AllowDrop = True
        Me.CmProcCode5.Location = New System.Drawing.Point(54, 167)
        Me.CmProcCode5.Name = "CmProcCode5"
        Me.CmProcCode5.Size = New System.Drawing.Size(115, 21)
        Me.CmProcCode5.TabIndex = 5
        Me.CmProcCode5.Value = 0
        '
        'CmProcCode4
        '
        Me.CmProcCode4.AllowDrop = True
        Me.CmProcCode4.Location = New System.Drawing.Point(54, 137)
        Me.CmProcCode4.Name = "CmProcCode4"
        Me.CmProcCode4.Size = New System.Drawing.Size(115, 21)
        Me.CmProcCode4.TabIndex = 4
        Me.CmProcCode4.Value = 0
        '
        'CmProcCode3
        '
        Me.CmProcCode3.AllowDrop = True
        Me.CmProcCode3.Location = New System.Drawing.Point(54, 107)
        Me.CmProcCode3.Name = "CmProcCode3"
        Me.CmProcCode3.Size = New System.Drawing.Size(115, 21)
        Me.CmProcCode3.TabIndex = 3
        Me.CmProcCode3.Value = 0
        '
        'CmProcCode2
        '
        Me.CmProcCode2.AllowDrop = True
        Me.CmProcCode2.Location = New System.Drawing.Point(54, 77)
        Me.CmProcCode2.Name = "CmProcCode2"
        Me.CmProcCode2.Size = New System.Drawing.Size(115, 21)
        Me.CmProcCode2.TabIndex = 2
        Me.CmProcCode2.Value = 0
        '
        'CmProcCode1
        '
        Me.CmProcCode1.AllowDrop = True
        Me.CmProcCode1.Location = New System.Drawing.Point(54, 47)
        Me.CmProcCode1.Name = "CmProcCode1"
        Me.CmProcCode1.Size = New System.Drawing.Size(115, 21)
        Me.CmProcCode1.TabIndex = 1
        Me.CmProcCode1.Value = 0
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(35, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 20)
        Me.Label7.TabIndex = 73
        Me.Label7.Text = "1"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsLabel22
        '
        Me.BsLabel22.Location = New System.Drawing.Point(69, 20)
        Me.BsLabel22.Name = "BsLabel22"
        Me.BsLabel22.Size = New System.Drawing.Size(70, 20)
        Me.BsLabel22.TabIndex = 164
        Me.BsLabel22.Text = "Procedures"
        Me.BsLabel22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(4, 8)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(200, 219)
        Me.SpBox1.TabIndex = 165
        Me.SpBox1.TabStop = False
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(108, 237)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 7
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(12, 237)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 167
        Me.BtCancel.Text = "Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrSelectPushProcs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(208, 266)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.BsLabel22)
        Me.Controls.Add(Me.BsLabel6)
        Me.Controls.Add(Me.BsLabel5)
        Me.Controls.Add(Me.BsLabel4)
        Me.Controls.Add(Me.BsLabel3)
        Me.Controls.Add(Me.BsLabel2)
        Me.Controls.Add(Me.CmProcCode6)
        Me.Controls.Add(Me.CmProcCode5)
        Me.Controls.Add(Me.CmProcCode4)
        Me.Controls.Add(Me.CmProcCode3)
        Me.Controls.Add(Me.CmProcCode2)
        Me.Controls.Add(Me.CmProcCode1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.SpBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrSelectPushProcs"
        Me.Text = "Select Procedures"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BsLabel6 As bsLabel
    Friend WithEvents BsLabel5 As bsLabel
    Friend WithEvents BsLabel4 As bsLabel
    Friend WithEvents BsLabel3 As bsLabel
    Friend WithEvents BsLabel2 As bsLabel
    Friend WithEvents CmProcCode6 As vsCmProcCode
    Friend WithEvents CmProcCode5 As vsCmProcCode
    Friend WithEvents CmProcCode4 As vsCmProcCode
    Friend WithEvents CmProcCode3 As vsCmProcCode
    Friend WithEvents CmProcCode2 As vsCmProcCode
    Friend WithEvents CmProcCode1 As vsCmProcCode
    Friend WithEvents Label7 As bsLabel
    Friend WithEvents BsLabel22 As bsLabel
    Friend WithEvents SpBox1 As spBox
    Friend WithEvents BtClose As bsBtClose
    Friend WithEvents BtCancel As bsBtCancel
End Class
