<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrClaimPrt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrClaimPrt))
        Me.ChIsUB04 = New RalmeVio.BsCheckBox()
        Me.ChIsStatements = New RalmeVio.BsCheckBox()
        Me.ChIsHCFA1500 = New RalmeVio.BsCheckBox()
        Me.BtPrint = New RalmeVio.BtPrint()
        Me.ChIsRecTransaction = New RalmeVio.BsCheckBox()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.RbCMS_Pri = New RalmeVio.BsRadioButton()
        Me.RbCMS_Sec = New RalmeVio.BsRadioButton()
        Me.RbCMS_Ter = New RalmeVio.BsRadioButton()
        Me.RbCMS_Ind = New RalmeVio.BsRadioButton()
        Me.BsGroupBox2 = New RalmeVio.BsGroupBox()
        Me.RbUB_Ind = New RalmeVio.BsRadioButton()
        Me.RbUB_Ter = New RalmeVio.BsRadioButton()
        Me.RbUB_Sec = New RalmeVio.BsRadioButton()
        Me.RbUB_Pri = New RalmeVio.BsRadioButton()
        Me.BsGroupBox3 = New RalmeVio.BsGroupBox()
        Me.BsGroupBox1.SuspendLayout()
        Me.BsGroupBox2.SuspendLayout()
        Me.BsGroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChIsUB04
        '
        Me.ChIsUB04.AutoSize = True
        Me.ChIsUB04.Location = New System.Drawing.Point(6, 19)
        Me.ChIsUB04.Name = "ChIsUB04"
        Me.ChIsUB04.Size = New System.Drawing.Size(120, 17)
        Me.ChIsUB04.TabIndex = 122
        Me.ChIsUB04.Text = "UB-04 (HCFA 1450)"
        Me.ChIsUB04.UseVisualStyleBackColor = True
        '
        'ChIsStatements
        '
        Me.ChIsStatements.AutoSize = True
        Me.ChIsStatements.Location = New System.Drawing.Point(6, 19)
        Me.ChIsStatements.Name = "ChIsStatements"
        Me.ChIsStatements.Size = New System.Drawing.Size(79, 17)
        Me.ChIsStatements.TabIndex = 121
        Me.ChIsStatements.Text = "Statements"
        Me.ChIsStatements.UseVisualStyleBackColor = True
        '
        'ChIsHCFA1500
        '
        Me.ChIsHCFA1500.AutoSize = True
        Me.ChIsHCFA1500.Location = New System.Drawing.Point(6, 19)
        Me.ChIsHCFA1500.Name = "ChIsHCFA1500"
        Me.ChIsHCFA1500.Size = New System.Drawing.Size(84, 17)
        Me.ChIsHCFA1500.TabIndex = 120
        Me.ChIsHCFA1500.Text = " HCFA 1500"
        Me.ChIsHCFA1500.UseVisualStyleBackColor = True
        '
        'BtPrint
        '
        Me.BtPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrint.Hint = ""
        Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrint.Location = New System.Drawing.Point(144, 227)
        Me.BtPrint.Name = "BtPrint"
        Me.BtPrint.Size = New System.Drawing.Size(96, 25)
        Me.BtPrint.TabIndex = 119
        Me.BtPrint.Text = "    Continue >>"
        Me.BtPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChIsRecTransaction
        '
        Me.ChIsRecTransaction.AutoSize = True
        Me.ChIsRecTransaction.Location = New System.Drawing.Point(12, 235)
        Me.ChIsRecTransaction.Name = "ChIsRecTransaction"
        Me.ChIsRecTransaction.Size = New System.Drawing.Size(120, 17)
        Me.ChIsRecTransaction.TabIndex = 123
        Me.ChIsRecTransaction.Text = "Record Transaction"
        Me.ChIsRecTransaction.UseVisualStyleBackColor = True
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.RbCMS_Ind)
        Me.BsGroupBox1.Controls.Add(Me.RbCMS_Ter)
        Me.BsGroupBox1.Controls.Add(Me.RbCMS_Sec)
        Me.BsGroupBox1.Controls.Add(Me.RbCMS_Pri)
        Me.BsGroupBox1.Controls.Add(Me.ChIsHCFA1500)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(228, 74)
        Me.BsGroupBox1.TabIndex = 124
        Me.BsGroupBox1.TabStop = False
        '
        'RbCMS_Pri
        '
        Me.RbCMS_Pri.AutoSize = True
        Me.RbCMS_Pri.Checked = True
        Me.RbCMS_Pri.Location = New System.Drawing.Point(18, 42)
        Me.RbCMS_Pri.Name = "RbCMS_Pri"
        Me.RbCMS_Pri.Size = New System.Drawing.Size(37, 17)
        Me.RbCMS_Pri.TabIndex = 121
        Me.RbCMS_Pri.TabStop = True
        Me.RbCMS_Pri.Text = "Pri"
        Me.RbCMS_Pri.UseVisualStyleBackColor = True
        '
        'RbCMS_Sec
        '
        Me.RbCMS_Sec.AutoSize = True
        Me.RbCMS_Sec.Location = New System.Drawing.Point(61, 42)
        Me.RbCMS_Sec.Name = "RbCMS_Sec"
        Me.RbCMS_Sec.Size = New System.Drawing.Size(44, 17)
        Me.RbCMS_Sec.TabIndex = 122
        Me.RbCMS_Sec.Text = "Sec"
        Me.RbCMS_Sec.UseVisualStyleBackColor = True
        '
        'RbCMS_Ter
        '
        Me.RbCMS_Ter.AutoSize = True
        Me.RbCMS_Ter.Location = New System.Drawing.Point(111, 42)
        Me.RbCMS_Ter.Name = "RbCMS_Ter"
        Me.RbCMS_Ter.Size = New System.Drawing.Size(41, 17)
        Me.RbCMS_Ter.TabIndex = 123
        Me.RbCMS_Ter.Text = "Ter"
        Me.RbCMS_Ter.UseVisualStyleBackColor = True
        '
        'RbCMS_Ind
        '
        Me.RbCMS_Ind.AutoSize = True
        Me.RbCMS_Ind.Location = New System.Drawing.Point(158, 42)
        Me.RbCMS_Ind.Name = "RbCMS_Ind"
        Me.RbCMS_Ind.Size = New System.Drawing.Size(40, 17)
        Me.RbCMS_Ind.TabIndex = 124
        Me.RbCMS_Ind.Text = "Ind"
        Me.RbCMS_Ind.UseVisualStyleBackColor = True
        '
        'BsGroupBox2
        '
        Me.BsGroupBox2.Controls.Add(Me.RbUB_Ind)
        Me.BsGroupBox2.Controls.Add(Me.RbUB_Ter)
        Me.BsGroupBox2.Controls.Add(Me.RbUB_Sec)
        Me.BsGroupBox2.Controls.Add(Me.ChIsUB04)
        Me.BsGroupBox2.Controls.Add(Me.RbUB_Pri)
        Me.BsGroupBox2.Location = New System.Drawing.Point(10, 92)
        Me.BsGroupBox2.Name = "BsGroupBox2"
        Me.BsGroupBox2.Size = New System.Drawing.Size(228, 74)
        Me.BsGroupBox2.TabIndex = 125
        Me.BsGroupBox2.TabStop = False
        '
        'RbUB_Ind
        '
        Me.RbUB_Ind.AutoSize = True
        Me.RbUB_Ind.Location = New System.Drawing.Point(160, 42)
        Me.RbUB_Ind.Name = "RbUB_Ind"
        Me.RbUB_Ind.Size = New System.Drawing.Size(40, 17)
        Me.RbUB_Ind.TabIndex = 128
        Me.RbUB_Ind.Text = "Ind"
        Me.RbUB_Ind.UseVisualStyleBackColor = True
        '
        'RbUB_Ter
        '
        Me.RbUB_Ter.AutoSize = True
        Me.RbUB_Ter.Location = New System.Drawing.Point(113, 42)
        Me.RbUB_Ter.Name = "RbUB_Ter"
        Me.RbUB_Ter.Size = New System.Drawing.Size(41, 17)
        Me.RbUB_Ter.TabIndex = 127
        Me.RbUB_Ter.Text = "Ter"
        Me.RbUB_Ter.UseVisualStyleBackColor = True
        '
        'RbUB_Sec
        '
        Me.RbUB_Sec.AutoSize = True
        Me.RbUB_Sec.Location = New System.Drawing.Point(63, 42)
        Me.RbUB_Sec.Name = "RbUB_Sec"
        Me.RbUB_Sec.Size = New System.Drawing.Size(44, 17)
        Me.RbUB_Sec.TabIndex = 126
        Me.RbUB_Sec.Text = "Sec"
        Me.RbUB_Sec.UseVisualStyleBackColor = True
        '
        'RbUB_Pri
        '
        Me.RbUB_Pri.AutoSize = True
        Me.RbUB_Pri.Checked = True
        Me.RbUB_Pri.Location = New System.Drawing.Point(20, 42)
        Me.RbUB_Pri.Name = "RbUB_Pri"
        Me.RbUB_Pri.Size = New System.Drawing.Size(37, 17)
        Me.RbUB_Pri.TabIndex = 125
        Me.RbUB_Pri.TabStop = True
        Me.RbUB_Pri.Text = "Pri"
        Me.RbUB_Pri.UseVisualStyleBackColor = True
        '
        'BsGroupBox3
        '
        Me.BsGroupBox3.Controls.Add(Me.ChIsStatements)
        Me.BsGroupBox3.Location = New System.Drawing.Point(10, 172)
        Me.BsGroupBox3.Name = "BsGroupBox3"
        Me.BsGroupBox3.Size = New System.Drawing.Size(228, 49)
        Me.BsGroupBox3.TabIndex = 126
        Me.BsGroupBox3.TabStop = False
        '
        'FrClaimPrt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(253, 263)
        Me.Controls.Add(Me.BsGroupBox3)
        Me.Controls.Add(Me.BsGroupBox2)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Controls.Add(Me.ChIsRecTransaction)
        Me.Controls.Add(Me.BtPrint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrClaimPrt"
        Me.Text = "Select print type"
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.BsGroupBox2.ResumeLayout(False)
        Me.BsGroupBox2.PerformLayout()
        Me.BsGroupBox3.ResumeLayout(False)
        Me.BsGroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChIsUB04 As BsCheckBox
    Friend WithEvents ChIsStatements As BsCheckBox
    Friend WithEvents ChIsHCFA1500 As BsCheckBox
    Friend WithEvents BtPrint As RalmeVio.BtPrint
    Friend WithEvents ChIsRecTransaction As BsCheckBox
    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents RbCMS_Ind As BsRadioButton
    Friend WithEvents RbCMS_Ter As BsRadioButton
    Friend WithEvents RbCMS_Sec As BsRadioButton
    Friend WithEvents RbCMS_Pri As BsRadioButton
    Friend WithEvents BsGroupBox2 As BsGroupBox
    Friend WithEvents RbUB_Ind As BsRadioButton
    Friend WithEvents RbUB_Ter As BsRadioButton
    Friend WithEvents RbUB_Sec As BsRadioButton
    Friend WithEvents RbUB_Pri As BsRadioButton
    Friend WithEvents BsGroupBox3 As BsGroupBox
End Class
