Partial Class FrInsurance
    Inherits RalmeVio.bsFormRf

    'Форма переопределяет dispose для очистки списка компонентов.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Обязательно для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее модификации используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrInsurance))
        Me.BtCancel = New RalmeVio.bsBtCancel
        Me.BtOk = New RalmeVio.bsBtOk
        Me.SpBox1 = New RalmeVio.spBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxYearTo = New RalmeVio.bsMask.bsDecimalTextBox
        Me.TxYearFrom = New RalmeVio.bsMask.bsDecimalTextBox
        Me.CmMonthTo = New System.Windows.Forms.ComboBox
        Me.CmMonthFrom = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CmProvider = New RalmeVio.spCmbProvider
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(240, 105)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 91
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtOk
        '
        Me.BtOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOk.Hint = ""
        Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk.Location = New System.Drawing.Point(145, 105)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(90, 25)
        Me.BtOk.TabIndex = 90
        Me.BtOk.Text = "&OK"
        Me.BtOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(325, 95)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(200, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "To:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(15, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Select Provider:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxYearTo
        '
        Me.TxYearTo.ExcludeMaskFromValue = False
        Me.TxYearTo.InputMask = "####0"
        Me.TxYearTo.Location = New System.Drawing.Point(275, 20)
        Me.TxYearTo.MaxLength = 4
        Me.TxYearTo.Name = "TxYearTo"
        Me.TxYearTo.Size = New System.Drawing.Size(40, 20)
        Me.TxYearTo.TabIndex = 4
        Me.TxYearTo.Text = "    0"
        Me.TxYearTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxYearTo.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TxYearFrom
        '
        Me.TxYearFrom.ExcludeMaskFromValue = False
        Me.TxYearFrom.InputMask = "####0"
        Me.TxYearFrom.Location = New System.Drawing.Point(155, 20)
        Me.TxYearFrom.MaxLength = 4
        Me.TxYearFrom.Name = "TxYearFrom"
        Me.TxYearFrom.Size = New System.Drawing.Size(40, 20)
        Me.TxYearFrom.TabIndex = 2
        Me.TxYearFrom.Text = "    0"
        Me.TxYearFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxYearFrom.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'CmMonthTo
        '
        Me.CmMonthTo.Location = New System.Drawing.Point(225, 20)
        Me.CmMonthTo.Name = "CmMonthTo"
        Me.CmMonthTo.Size = New System.Drawing.Size(40, 21)
        Me.CmMonthTo.TabIndex = 3
        Me.CmMonthTo.Text = "ComboBox2"
        '
        'CmMonthFrom
        '
        Me.CmMonthFrom.Location = New System.Drawing.Point(105, 20)
        Me.CmMonthFrom.Name = "CmMonthFrom"
        Me.CmMonthFrom.Size = New System.Drawing.Size(40, 21)
        Me.CmMonthFrom.TabIndex = 1
        Me.CmMonthFrom.Text = "ComboBox1"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(15, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Date of Service"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmProvider
        '
        Me.CmProvider.AllowAddItem = False
        Me.CmProvider.AllowAllProviders = True
        Me.CmProvider.AllowDrop = True
        Me.CmProvider.AllowEditItem = False
        Me.CmProvider.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProvider.IntegralHeight = False
        Me.CmProvider.IsMandatory = False
        Me.CmProvider.Location = New System.Drawing.Point(105, 55)
        Me.CmProvider.Name = "CmProvider"
        Me.CmProvider.Size = New System.Drawing.Size(175, 21)
        Me.CmProvider.TabIndex = 5
        '
        'FrInsurance
        '
        Me.AcceptButton = Me.BtOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(336, 135)
        Me.Controls.Add(Me.CmProvider)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxYearTo)
        Me.Controls.Add(Me.TxYearFrom)
        Me.Controls.Add(Me.CmMonthTo)
        Me.Controls.Add(Me.CmMonthFrom)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtOk)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrInsurance"
        Me.Text = "Insurance report"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents BtOk As bsBtOk
    Friend WithEvents SpBox1 As spBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxYearTo As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents TxYearFrom As RalmeVio.bsMask.bsDecimalTextBox
    Friend WithEvents CmMonthTo As System.Windows.Forms.ComboBox
    Friend WithEvents CmProvider As RalmeVio.spCmbProvider
    Friend WithEvents CmMonthFrom As System.Windows.Forms.ComboBox
End Class
