<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrSchRepProcedure
    Inherits bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TxDOS As bsMask.bsDateTextBox
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents BtSave As bsBtSave
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxPatient As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxTotalCharge As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents BtSaveEdit As bsBtSave
    Friend WithEvents GridProcs As bsGrid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrSchRepProcedure))
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.BtSave = New RalmeVio.bsBtSave()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxPatient = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxTotalCharge = New System.Windows.Forms.TextBox()
        Me.TxDOS = New RalmeVio.bsMask.bsDateTextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GridProcs = New RalmeVio.bsGrid()
        Me.BtSaveEdit = New RalmeVio.bsBtSave()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.GridProcs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.Hint = ""
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(337, 289)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 92
        Me.BtCancel.Text = "&Cancel"
        Me.BtCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSave
        '
        Me.BtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSave.Hint = ""
        Me.BtSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSave.Location = New System.Drawing.Point(242, 289)
        Me.BtSave.Name = "BtSave"
        Me.BtSave.Size = New System.Drawing.Size(90, 25)
        Me.BtSave.TabIndex = 91
        Me.BtSave.Text = "&Save"
        Me.BtSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Patient:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxPatient
        '
        Me.TxPatient.Location = New System.Drawing.Point(72, 16)
        Me.TxPatient.Name = "TxPatient"
        Me.TxPatient.ReadOnly = True
        Me.TxPatient.Size = New System.Drawing.Size(264, 20)
        Me.TxPatient.TabIndex = 1
        Me.TxPatient.TabStop = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "DoS:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(223, 153)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Total Charge:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxTotalCharge
        '
        Me.TxTotalCharge.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxTotalCharge.Location = New System.Drawing.Point(319, 154)
        Me.TxTotalCharge.Name = "TxTotalCharge"
        Me.TxTotalCharge.ReadOnly = True
        Me.TxTotalCharge.Size = New System.Drawing.Size(90, 20)
        Me.TxTotalCharge.TabIndex = 10
        Me.TxTotalCharge.TabStop = False
        Me.TxTotalCharge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxDOS
        '
        Me.TxDOS.ExcludeMaskFromValue = False
        Me.TxDOS.IsGreenEmptyAlways = False
        Me.TxDOS.IsMandatory = False
        Me.TxDOS.Location = New System.Drawing.Point(72, 42)
        Me.TxDOS.Name = "TxDOS"
        Me.TxDOS.Size = New System.Drawing.Size(70, 20)
        Me.TxDOS.TabIndex = 2
        Me.TxDOS.Text = "10/23/2006"
        Me.TxDOS.Value = New Date(2006, 10, 23, 20, 53, 1, 281)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxDOS)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxPatient)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(415, 76)
        Me.GroupBox1.TabIndex = 93
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GridProcs)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TxTotalCharge)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 94)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(415, 180)
        Me.GroupBox2.TabIndex = 94
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Procedures"
        '
        'GridProcs
        '
        Me.GridProcs.AllowUserToAddRows = False
        Me.GridProcs.AllowUserToDeleteRows = False
        Me.GridProcs.AllowUserToOrderColumns = True
        Me.GridProcs.AllowUserToResizeRows = False
        Me.GridProcs.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridProcs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridProcs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridProcs.IsReadOnly = False
        Me.GridProcs.Location = New System.Drawing.Point(9, 19)
        Me.GridProcs.MultiSelect = False
        Me.GridProcs.Name = "GridProcs"
        Me.GridProcs.ReadOnly = True
        Me.GridProcs.RowHeadersVisible = False
        Me.GridProcs.RowTemplate.Height = 18
        Me.GridProcs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridProcs.ShowCellToolTips = False
        Me.GridProcs.Size = New System.Drawing.Size(400, 129)
        Me.GridProcs.TabIndex = 95
        '
        'BtSaveEdit
        '
        Me.BtSaveEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSaveEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSaveEdit.Hint = ""
        Me.BtSaveEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSaveEdit.Location = New System.Drawing.Point(146, 289)
        Me.BtSaveEdit.Name = "BtSaveEdit"
        Me.BtSaveEdit.Size = New System.Drawing.Size(90, 25)
        Me.BtSaveEdit.TabIndex = 95
        Me.BtSaveEdit.Text = "Save && Edit"
        Me.BtSaveEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrSchRepProcedure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(439, 323)
        Me.Controls.Add(Me.BtSaveEdit)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtSave)
        Me.Controls.Add(Me.BtCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrSchRepProcedure"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.GridProcs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
