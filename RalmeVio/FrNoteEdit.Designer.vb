<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrNoteEdit
    Inherits RalmeVio.bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxType As RalmeVio.bsTextbox
    Friend WithEvents BtPrint As RalmeVio.BtPrint
    Friend WithEvents BtSave As RalmeVio.bsBtSave
    Friend WithEvents Bx2 As RalmeVio.spBox
    Friend WithEvents LbDoS As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxNote As RalmeVio.bsTextbox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmDOS As System.Windows.Forms.ComboBox
    Friend WithEvents TxPreview As RalmeVio.bsRichTextBox
    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents BtAutoComplete As RalmeVio.bsBtAutoComplete

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrNoteEdit))
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.Bx2 = New RalmeVio.spBox()
        Me.LbDoS = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxNote = New RalmeVio.bsTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmDOS = New System.Windows.Forms.ComboBox()
        Me.TxPreview = New RalmeVio.bsRichTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxType = New RalmeVio.bsTextbox()
        Me.BtPrint = New RalmeVio.BtPrint()
        Me.BtAutoComplete = New RalmeVio.bsBtAutoComplete()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(480, 455)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 92
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(385, 455)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 91
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Bx2
        '
        Me.Bx2.Location = New System.Drawing.Point(5, 5)
        Me.Bx2.Name = "Bx2"
        Me.Bx2.Size = New System.Drawing.Size(565, 445)
        Me.Bx2.TabIndex = 0
        Me.Bx2.TabStop = False
        '
        'LbDoS
        '
        Me.LbDoS.AutoSize = True
        Me.LbDoS.Location = New System.Drawing.Point(10, 20)
        Me.LbDoS.Name = "LbDoS"
        Me.LbDoS.Size = New System.Drawing.Size(31, 13)
        Me.LbDoS.TabIndex = 0
        Me.LbDoS.Text = "DoS:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Template"
        '
        'TxNote
        '
        Me.TxNote.IsMandatory = False
        Me.TxNote.Location = New System.Drawing.Point(75, 65)
        Me.TxNote.Name = "TxNote"
        Me.TxNote.Size = New System.Drawing.Size(360, 20)
        Me.TxNote.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Note:"
        '
        'CmDOS
        '
        Me.CmDOS.FormattingEnabled = True
        Me.CmDOS.Location = New System.Drawing.Point(75, 15)
        Me.CmDOS.Name = "CmDOS"
        Me.CmDOS.Size = New System.Drawing.Size(95, 21)
        Me.CmDOS.TabIndex = 2
        '
        'TxPreview
        '
        Me.TxPreview.AcceptsTab = True
        Me.TxPreview.Location = New System.Drawing.Point(15, 115)
        Me.TxPreview.Name = "TxPreview"
        Me.TxPreview.Size = New System.Drawing.Size(545, 325)
        Me.TxPreview.TabIndex = 10
        Me.TxPreview.Text = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Template:"
        '
        'TxType
        '
        Me.TxType.IsMandatory = False
        Me.TxType.Location = New System.Drawing.Point(75, 40)
        Me.TxType.Name = "TxType"
        Me.TxType.Size = New System.Drawing.Size(360, 20)
        Me.TxType.TabIndex = 3
        '
        'BtPrint
        '
        Me.BtPrint.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrint.Hint = ""
        Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrint.Location = New System.Drawing.Point(5, 455)
        Me.BtPrint.Name = "BtPrint"
        Me.BtPrint.Size = New System.Drawing.Size(90, 25)
        Me.BtPrint.TabIndex = 93
        Me.BtPrint.Text = "&Print"
        Me.BtPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtAutoComplete
        '
        Me.BtAutoComplete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(216, Byte), Integer))
        Me.BtAutoComplete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAutoComplete.Hint = ""
        Me.BtAutoComplete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAutoComplete.Location = New System.Drawing.Point(100, 455)
        Me.BtAutoComplete.Name = "BtAutoComplete"
        Me.BtAutoComplete.Size = New System.Drawing.Size(120, 25)
        Me.BtAutoComplete.TabIndex = 94
        Me.BtAutoComplete.Text = "Auto Complete"
        Me.BtAutoComplete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrNoteEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(576, 484)
        Me.Controls.Add(Me.BtAutoComplete)
        Me.Controls.Add(Me.BtPrint)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxType)
        Me.Controls.Add(Me.TxPreview)
        Me.Controls.Add(Me.CmDOS)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxNote)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LbDoS)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.Bx2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(390, 100)
        Me.Name = "FrNoteEdit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
