<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrConverter
    Inherits RalmeVio.bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents BtClose As RalmeVio.bsBtClose

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrConverter))
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RbCSV = New System.Windows.Forms.RadioButton()
        Me.RbXML = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ChIsImportPatients = New System.Windows.Forms.CheckBox()
        Me.ChIsImportInsurs = New System.Windows.Forms.CheckBox()
        Me.BtGetFileInsurs = New System.Windows.Forms.Button()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.BtGetFilePatients = New System.Windows.Forms.Button()
        Me.TxFileInsurs = New System.Windows.Forms.TextBox()
        Me.TxFilePatients = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbProviders = New RalmeVio.spCmbProvider2()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtImport = New RalmeVio.BtConvert()
        Me.BtPreview1 = New RalmeVio.BtPreview()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(491, 158)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(86, 25)
        Me.BtClose.TabIndex = 0
        Me.BtClose.Text = "Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.RbCSV)
        Me.Panel1.Controls.Add(Me.RbXML)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.ChIsImportPatients)
        Me.Panel1.Controls.Add(Me.ChIsImportInsurs)
        Me.Panel1.Controls.Add(Me.BtGetFileInsurs)
        Me.Panel1.Controls.Add(Me.ProgressBar)
        Me.Panel1.Controls.Add(Me.BtGetFilePatients)
        Me.Panel1.Controls.Add(Me.TxFileInsurs)
        Me.Panel1.Controls.Add(Me.TxFilePatients)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.CmbProviders)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(565, 140)
        Me.Panel1.TabIndex = 1
        '
        'RbCSV
        '
        Me.RbCSV.AutoSize = True
        Me.RbCSV.Location = New System.Drawing.Point(177, 14)
        Me.RbCSV.Name = "RbCSV"
        Me.RbCSV.Size = New System.Drawing.Size(46, 17)
        Me.RbCSV.TabIndex = 32
        Me.RbCSV.TabStop = True
        Me.RbCSV.Text = "CSV"
        Me.RbCSV.UseVisualStyleBackColor = True
        '
        'RbXML
        '
        Me.RbXML.AutoSize = True
        Me.RbXML.Location = New System.Drawing.Point(127, 14)
        Me.RbXML.Name = "RbXML"
        Me.RbXML.Size = New System.Drawing.Size(47, 17)
        Me.RbXML.TabIndex = 31
        Me.RbXML.TabStop = True
        Me.RbXML.Text = "XML"
        Me.RbXML.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(24, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 23)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "Import Type"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChIsImportPatients
        '
        Me.ChIsImportPatients.AutoSize = True
        Me.ChIsImportPatients.Location = New System.Drawing.Point(3, 62)
        Me.ChIsImportPatients.Name = "ChIsImportPatients"
        Me.ChIsImportPatients.Size = New System.Drawing.Size(15, 14)
        Me.ChIsImportPatients.TabIndex = 29
        Me.ChIsImportPatients.UseVisualStyleBackColor = True
        '
        'ChIsImportInsurs
        '
        Me.ChIsImportInsurs.AutoSize = True
        Me.ChIsImportInsurs.Location = New System.Drawing.Point(3, 39)
        Me.ChIsImportInsurs.Name = "ChIsImportInsurs"
        Me.ChIsImportInsurs.Size = New System.Drawing.Size(15, 14)
        Me.ChIsImportInsurs.TabIndex = 4
        Me.ChIsImportInsurs.UseVisualStyleBackColor = True
        '
        'BtGetFileInsurs
        '
        Me.BtGetFileInsurs.Location = New System.Drawing.Point(522, 35)
        Me.BtGetFileInsurs.Name = "BtGetFileInsurs"
        Me.BtGetFileInsurs.Size = New System.Drawing.Size(33, 20)
        Me.BtGetFileInsurs.TabIndex = 28
        Me.BtGetFileInsurs.Text = "..."
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(312, 82)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(243, 21)
        Me.ProgressBar.TabIndex = 25
        '
        'BtGetFilePatients
        '
        Me.BtGetFilePatients.Location = New System.Drawing.Point(522, 58)
        Me.BtGetFilePatients.Name = "BtGetFilePatients"
        Me.BtGetFilePatients.Size = New System.Drawing.Size(33, 20)
        Me.BtGetFilePatients.TabIndex = 24
        Me.BtGetFilePatients.Text = "..."
        '
        'TxFileInsurs
        '
        Me.TxFileInsurs.Location = New System.Drawing.Point(127, 36)
        Me.TxFileInsurs.Name = "TxFileInsurs"
        Me.TxFileInsurs.Size = New System.Drawing.Size(389, 20)
        Me.TxFileInsurs.TabIndex = 27
        '
        'TxFilePatients
        '
        Me.TxFilePatients.Location = New System.Drawing.Point(127, 59)
        Me.TxFilePatients.Name = "TxFilePatients"
        Me.TxFilePatients.Size = New System.Drawing.Size(389, 20)
        Me.TxFilePatients.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 23)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Insurance File"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmbProviders
        '
        Me.CmbProviders.AllowAddItem = False
        Me.CmbProviders.AllowAllProviders = False
        Me.CmbProviders.AllowDrop = True
        Me.CmbProviders.AllowEditItem = False
        Me.CmbProviders.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmbProviders.FormattingEnabled = True
        Me.CmbProviders.IntegralHeight = False
        Me.CmbProviders.IsGreenEmptyAlways = False
        Me.CmbProviders.IsMandatory = False
        Me.CmbProviders.Location = New System.Drawing.Point(127, 82)
        Me.CmbProviders.Name = "CmbProviders"
        Me.CmbProviders.Size = New System.Drawing.Size(179, 21)
        Me.CmbProviders.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Provider"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Patients File"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtImport
        '
        Me.BtImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtImport.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtImport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtImport.Hint = ""
        Me.BtImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtImport.Location = New System.Drawing.Point(395, 158)
        Me.BtImport.Name = "BtImport"
        Me.BtImport.Size = New System.Drawing.Size(90, 25)
        Me.BtImport.TabIndex = 2
        Me.BtImport.Text = "Import"
        Me.BtImport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtPreview1
        '
        Me.BtPreview1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtPreview1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPreview1.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPreview1.Hint = ""
        Me.BtPreview1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPreview1.Location = New System.Drawing.Point(12, 158)
        Me.BtPreview1.Name = "BtPreview1"
        Me.BtPreview1.Size = New System.Drawing.Size(110, 25)
        Me.BtPreview1.TabIndex = 3
        Me.BtPreview1.Text = "Preview Data"
        Me.BtPreview1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BtPreview1.Visible = False
        '
        'FrConverter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(589, 193)
        Me.Controls.Add(Me.BtPreview1)
        Me.Controls.Add(Me.BtImport)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BtClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrConverter"
        Me.Text = "Data Import"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtImport As RalmeVio.BtConvert
    Friend WithEvents BtPreview1 As RalmeVio.BtPreview
    Friend WithEvents CmbProviders As RalmeVio.spCmbProvider2
    Friend WithEvents BtGetFilePatients As System.Windows.Forms.Button
    Friend WithEvents TxFilePatients As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents BtGetFileInsurs As System.Windows.Forms.Button
    Friend WithEvents TxFileInsurs As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ChIsImportPatients As System.Windows.Forms.CheckBox
    Friend WithEvents ChIsImportInsurs As System.Windows.Forms.CheckBox
    Friend WithEvents RbCSV As System.Windows.Forms.RadioButton
    Friend WithEvents RbXML As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
