<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrMigrate
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrMigrate))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.BtBrowseVertiga = New System.Windows.Forms.Button
        Me.LbVertigaPM = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.BtBrowseZENTEVEL = New System.Windows.Forms.Button
        Me.LbZENTEVEL = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.BtExit = New System.Windows.Forms.Button
        Me.BtStart = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtBrowseVertiga)
        Me.GroupBox1.Controls.Add(Me.LbVertigaPM)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.BtBrowseZENTEVEL)
        Me.GroupBox1.Controls.Add(Me.LbZENTEVEL)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(535, 118)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Folders"
        '
        'BtBrowseVertiga
        '
        Me.BtBrowseVertiga.Location = New System.Drawing.Point(488, 68)
        Me.BtBrowseVertiga.Name = "BtBrowseVertiga"
        Me.BtBrowseVertiga.Size = New System.Drawing.Size(30, 23)
        Me.BtBrowseVertiga.TabIndex = 5
        Me.BtBrowseVertiga.Text = "..."
        Me.BtBrowseVertiga.UseVisualStyleBackColor = True
        '
        'LbVertigaPM
        '
        Me.LbVertigaPM.BackColor = System.Drawing.SystemColors.Control
        Me.LbVertigaPM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbVertigaPM.Location = New System.Drawing.Point(135, 68)
        Me.LbVertigaPM.Name = "LbVertigaPM"
        Me.LbVertigaPM.Size = New System.Drawing.Size(347, 23)
        Me.LbVertigaPM.TabIndex = 4
        Me.LbVertigaPM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(17, 68)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 23)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "MELVENIA Folder :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtBrowseZENTEVEL
        '
        Me.BtBrowseZENTEVEL.Location = New System.Drawing.Point(488, 33)
        Me.BtBrowseZENTEVEL.Name = "BtBrowseZENTEVEL"
        Me.BtBrowseZENTEVEL.Size = New System.Drawing.Size(30, 23)
        Me.BtBrowseZENTEVEL.TabIndex = 2
        Me.BtBrowseZENTEVEL.Text = "..."
        Me.BtBrowseZENTEVEL.UseVisualStyleBackColor = True
        '
        'LbZENTEVEL
        '
        Me.LbZENTEVEL.BackColor = System.Drawing.SystemColors.Control
        Me.LbZENTEVEL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbZENTEVEL.Location = New System.Drawing.Point(135, 33)
        Me.LbZENTEVEL.Name = "LbZENTEVEL"
        Me.LbZENTEVEL.Size = New System.Drawing.Size(347, 23)
        Me.LbZENTEVEL.TabIndex = 1
        Me.LbZENTEVEL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(17, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Vertiga Folder :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtExit
        '
        Me.BtExit.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.BtExit.Location = New System.Drawing.Point(472, 136)
        Me.BtExit.Name = "BtExit"
        Me.BtExit.Size = New System.Drawing.Size(75, 23)
        Me.BtExit.TabIndex = 1
        Me.BtExit.Text = "Exit"
        Me.BtExit.UseVisualStyleBackColor = False
        '
        'BtStart
        '
        Me.BtStart.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.BtStart.Location = New System.Drawing.Point(391, 136)
        Me.BtStart.Name = "BtStart"
        Me.BtStart.Size = New System.Drawing.Size(75, 23)
        Me.BtStart.TabIndex = 2
        Me.BtStart.Text = "Start"
        Me.BtStart.UseVisualStyleBackColor = False
        '
        'FrMigrate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(559, 171)
        Me.Controls.Add(Me.BtStart)
        Me.Controls.Add(Me.BtExit)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrMigrate"
        Me.Text = "ProHealthBilling Migrate Tool"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BtBrowseZENTEVEL As System.Windows.Forms.Button
    Friend WithEvents LbZENTEVEL As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtBrowseVertiga As System.Windows.Forms.Button
    Friend WithEvents LbVertigaPM As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BtExit As System.Windows.Forms.Button
    Friend WithEvents BtStart As System.Windows.Forms.Button
End Class
