<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrSaveNotBillPat
    Inherits RalmeVio.bsFormRf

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrSaveNotBillPat))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BsBtSave1 = New RalmeVio.bsBtSave()
        Me.BsBtCancel1 = New RalmeVio.bsBtCancel()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(385, 85)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "You selected ""Do Not Bill Patient"" for this claim." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " However" & Global.Microsoft.VisualBasic.ChrW(44) & " there is a balance r" & _
    "emaining on the account." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " Do you want to SAVE or GO BACK and adjust the balan" & _
    "ce?"
        '
        'BsBtSave1
        '
        Me.BsBtSave1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BsBtSave1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BsBtSave1.Hint = ""
        Me.BsBtSave1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BsBtSave1.Location = New System.Drawing.Point(205, 137)
        Me.BsBtSave1.Name = "BsBtSave1"
        Me.BsBtSave1.Size = New System.Drawing.Size(90, 25)
        Me.BsBtSave1.TabIndex = 1
        Me.BsBtSave1.Text = "SAVE"
        Me.BsBtSave1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BsBtCancel1
        '
        Me.BsBtCancel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BsBtCancel1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BsBtCancel1.Hint = ""
        Me.BsBtCancel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BsBtCancel1.Location = New System.Drawing.Point(301, 137)
        Me.BsBtCancel1.Name = "BsBtCancel1"
        Me.BsBtCancel1.Size = New System.Drawing.Size(90, 25)
        Me.BsBtCancel1.TabIndex = 2
        Me.BsBtCancel1.Text = "GO BACK"
        Me.BsBtCancel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrSaveNotBillPat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(406, 169)
        Me.Controls.Add(Me.BsBtCancel1)
        Me.Controls.Add(Me.BsBtSave1)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrSaveNotBillPat"
        Me.Text = "Save The Transaction"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BsBtSave1 As RalmeVio.bsBtSave
    Friend WithEvents BsBtCancel1 As RalmeVio.bsBtCancel
End Class
