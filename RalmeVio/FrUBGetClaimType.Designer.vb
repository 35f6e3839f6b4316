<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrUBGetClaimType
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrUBGetClaimType))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BtUB04_ICD10 = New System.Windows.Forms.Button()
        Me.BtCancel = New System.Windows.Forms.Button()
        Me.BtCMS1500_ICD10 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtUB04_ICD10)
        Me.GroupBox1.Controls.Add(Me.BtCancel)
        Me.GroupBox1.Controls.Add(Me.BtCMS1500_ICD10)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(254, 102)
        Me.GroupBox1.TabIndex = 95
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Claim Type"
        '
        'BtUB04_ICD10
        '
        Me.BtUB04_ICD10.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.BtUB04_ICD10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtUB04_ICD10.Image = My.Resources.Resources.UB_04_32
        Me.BtUB04_ICD10.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtUB04_ICD10.Location = New System.Drawing.Point(86, 19)
        Me.BtUB04_ICD10.Name = "BtUB04_ICD10"
        Me.BtUB04_ICD10.Size = New System.Drawing.Size(74, 72)
        Me.BtUB04_ICD10.TabIndex = 96
        Me.BtUB04_ICD10.Text = "U&B-04" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "  ( ICD-10 )"
        Me.BtUB04_ICD10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtUB04_ICD10.UseVisualStyleBackColor = False
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.BtCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCancel.Image = My.Resources.Resources.Cancel_32
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtCancel.Location = New System.Drawing.Point(166, 19)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(74, 72)
        Me.BtCancel.TabIndex = 95
        Me.BtCancel.Text = "&Cancel" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    "
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtCancel.UseVisualStyleBackColor = False
        '
        'BtCMS1500_ICD10
        '
        Me.BtCMS1500_ICD10.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.BtCMS1500_ICD10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtCMS1500_ICD10.Image = My.Resources.Resources.ICD_10_32
        Me.BtCMS1500_ICD10.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtCMS1500_ICD10.Location = New System.Drawing.Point(6, 19)
        Me.BtCMS1500_ICD10.Name = "BtCMS1500_ICD10"
        Me.BtCMS1500_ICD10.Size = New System.Drawing.Size(74, 72)
        Me.BtCMS1500_ICD10.TabIndex = 93
        Me.BtCMS1500_ICD10.Text = "CM&S-1500   ( ICD-10 )"
        Me.BtCMS1500_ICD10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtCMS1500_ICD10.UseVisualStyleBackColor = False
        '
        'FrUBGetClaimType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(279, 124)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrUBGetClaimType"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BtCancel As System.Windows.Forms.Button
    Friend WithEvents BtCMS1500_ICD10 As System.Windows.Forms.Button
    Friend WithEvents BtUB04_ICD10 As System.Windows.Forms.Button
End Class
