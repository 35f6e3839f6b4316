<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrPrintToDo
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
        Me.TxDate = New RalmeVio.bsMask.bsDateTextBox
        Me.RbWeek = New System.Windows.Forms.RadioButton
        Me.RbDay = New System.Windows.Forms.RadioButton
        Me.CmWeek = New System.Windows.Forms.ComboBox
        Me.BtOk = New bsBtOk
        Me.BtCancel = New bsBtCancel
        Me.SpBox1 = New spBox
        Me.SuspendLayout()
        '
        'TxDate
        '
        Me.TxDate.ExcludeMaskFromValue = False
        Me.TxDate.IsGreenEmptyAlways = False
        Me.TxDate.IsMandatory = False
        Me.TxDate.Location = New System.Drawing.Point(118, 21)
        Me.TxDate.Name = "TxDate"
        Me.TxDate.Size = New System.Drawing.Size(75, 20)
        Me.TxDate.TabIndex = 98
        Me.TxDate.Text = "02/08/2006"
        Me.TxDate.Value = New Date(2006, 2, 8, 17, 29, 38, 468)
        '
        'RbWeek
        '
        Me.RbWeek.Location = New System.Drawing.Point(13, 51)
        Me.RbWeek.Name = "RbWeek"
        Me.RbWeek.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RbWeek.Size = New System.Drawing.Size(95, 17)
        Me.RbWeek.TabIndex = 99
        Me.RbWeek.TabStop = True
        Me.RbWeek.Text = "Select &Week"
        Me.RbWeek.UseVisualStyleBackColor = True
        '
        'RbDay
        '
        Me.RbDay.Location = New System.Drawing.Point(13, 21)
        Me.RbDay.Name = "RbDay"
        Me.RbDay.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RbDay.Size = New System.Drawing.Size(95, 17)
        Me.RbDay.TabIndex = 104
        Me.RbDay.TabStop = True
        Me.RbDay.Text = "Select &Day"
        Me.RbDay.UseVisualStyleBackColor = True
        '
        'CmWeek
        '
        Me.CmWeek.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmWeek.Location = New System.Drawing.Point(118, 51)
        Me.CmWeek.Name = "CmWeek"
        Me.CmWeek.Size = New System.Drawing.Size(120, 21)
        Me.CmWeek.TabIndex = 100
        '
        'BtOk
        '
        Me.BtOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtOk.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtOk.Hint = ""
        Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk.Location = New System.Drawing.Point(118, 90)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(90, 25)
        Me.BtOk.TabIndex = 102
        Me.BtOk.Tag = "90"
        Me.BtOk.Text = "&OK"
        Me.BtOk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(213, 90)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 103
        Me.BtCancel.Tag = "91"
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(3, 6)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(300, 78)
        Me.SpBox1.TabIndex = 97
        Me.SpBox1.TabStop = False
        '
        'FrPrintToDo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(310, 121)
        Me.Controls.Add(Me.TxDate)
        Me.Controls.Add(Me.RbWeek)
        Me.Controls.Add(Me.RbDay)
        Me.Controls.Add(Me.CmWeek)
        Me.Controls.Add(Me.BtOk)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrPrintToDo"
        Me.Text = "PrintToDo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxDate As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents RbWeek As System.Windows.Forms.RadioButton
    Friend WithEvents RbDay As System.Windows.Forms.RadioButton
    Friend WithEvents CmWeek As System.Windows.Forms.ComboBox
    Friend WithEvents BtOk As bsBtOk
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents SpBox1 As spBox
End Class
