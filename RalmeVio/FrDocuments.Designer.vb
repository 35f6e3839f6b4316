<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrDocuments
    Inherits bsFormRf

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrDocuments))
        Me.Bx1 = New RalmeVio.spBox()
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.BtEdit = New RalmeVio.bsBtEdit()
        Me.BtAdd = New RalmeVio.bsBtAdd()
        Me.BtDelete = New RalmeVio.bsBtDelete()
        Me.GrTemplates = New RalmeVio.bsDataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.BtNext = New RalmeVio.bsBtNext()
        Me.PcUgol = New System.Windows.Forms.PictureBox()
        Me.TxTemplatesPath = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtSelectFolder = New RalmeVio.BtZentevel()
        CType(Me.GrTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Bx1
        '
        Me.Bx1.Location = New System.Drawing.Point(5, 5)
        Me.Bx1.Name = "Bx1"
        Me.Bx1.Size = New System.Drawing.Size(585, 185)
        Me.Bx1.TabIndex = 0
        Me.Bx1.TabStop = False
        '
        'BtClose
        '
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(500, 195)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 91
        Me.BtClose.Text = "&Close"
        Me.BtClose.UseVisualStyleBackColor = True
        '
        'BtEdit
        '
        Me.BtEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEdit.Location = New System.Drawing.Point(5, 195)
        Me.BtEdit.Name = "BtEdit"
        Me.BtEdit.Size = New System.Drawing.Size(80, 25)
        Me.BtEdit.TabIndex = 92
        Me.BtEdit.Text = "&Edit"
        Me.BtEdit.UseVisualStyleBackColor = True
        '
        'BtAdd
        '
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(85, 195)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(80, 25)
        Me.BtAdd.TabIndex = 93
        Me.BtAdd.Text = "&Add"
        Me.BtAdd.UseVisualStyleBackColor = True
        '
        'BtDelete
        '
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(165, 195)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(80, 25)
        Me.BtDelete.TabIndex = 94
        Me.BtDelete.Text = "&Delete"
        Me.BtDelete.UseVisualStyleBackColor = True
        '
        'GrTemplates
        '
        Me.GrTemplates.BackgroundColor = System.Drawing.SystemColors.Control
        Me.GrTemplates.CaptionVisible = False
        Me.GrTemplates.DataMember = ""
        Me.GrTemplates.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.GrTemplates.Location = New System.Drawing.Point(15, 40)
        Me.GrTemplates.Name = "GrTemplates"
        Me.GrTemplates.ReadOnly = True
        Me.GrTemplates.Size = New System.Drawing.Size(565, 140)
        Me.GrTemplates.TabIndex = 1
        Me.GrTemplates.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.GrTemplates.TopRowIndex = -1
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.GrTemplates
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'BtNext
        '
        Me.BtNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtNext.Location = New System.Drawing.Point(410, 195)
        Me.BtNext.Name = "BtNext"
        Me.BtNext.Size = New System.Drawing.Size(90, 25)
        Me.BtNext.TabIndex = 90
        Me.BtNext.Text = "&Next"
        Me.BtNext.UseVisualStyleBackColor = True
        '
        'PcUgol
        '
        Me.PcUgol.Image = CType(resources.GetObject("PcUgol.Image"), System.Drawing.Image)
        Me.PcUgol.Location = New System.Drawing.Point(580, 210)
        Me.PcUgol.Name = "PcUgol"
        Me.PcUgol.Size = New System.Drawing.Size(16, 16)
        Me.PcUgol.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PcUgol.TabIndex = 96
        Me.PcUgol.TabStop = False
        '
        'TxTemplatesPath
        '
        Me.TxTemplatesPath.AcceptsReturn = True
        Me.TxTemplatesPath.AcceptsTab = True
        Me.TxTemplatesPath.Location = New System.Drawing.Point(105, 10)
        Me.TxTemplatesPath.MaxLength = 200
        Me.TxTemplatesPath.Name = "TxTemplatesPath"
        Me.TxTemplatesPath.Size = New System.Drawing.Size(440, 20)
        Me.TxTemplatesPath.TabIndex = 97
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 20)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "Templates folder:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtSelectFolder
        '
        Me.BtSelectFolder.Location = New System.Drawing.Point(555, 9)
        Me.BtSelectFolder.Name = "BtSelectFolder"
        Me.BtSelectFolder.Size = New System.Drawing.Size(22, 22)
        Me.BtSelectFolder.TabIndex = 98
        Me.BtSelectFolder.Text = "..."
        '
        'FrDocuments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(596, 224)
        Me.Controls.Add(Me.TxTemplatesPath)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtSelectFolder)
        Me.Controls.Add(Me.BtNext)
        Me.Controls.Add(Me.GrTemplates)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.BtAdd)
        Me.Controls.Add(Me.BtEdit)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.Bx1)
        Me.Controls.Add(Me.PcUgol)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrDocuments"
        Me.Text = "FrDocuments"
        CType(Me.GrTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PcUgol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Bx1 As spBox
    Friend WithEvents BtClose As bsBtClose
    Friend WithEvents BtEdit As bsBtEdit
    Friend WithEvents BtAdd As bsBtAdd
    Friend WithEvents BtDelete As bsBtDelete
    Friend WithEvents GrTemplates As bsDataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BtNext As bsBtNext
    Friend WithEvents PcUgol As System.Windows.Forms.PictureBox
    Friend WithEvents TxTemplatesPath As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtSelectFolder As BtZentevel
End Class
