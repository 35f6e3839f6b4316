<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrReportsSetup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrReportsSetup))
        Me.BtClose = New RalmeVio.bsBtClose()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CmPrinter = New RalmeVio.ComboBox1Column()
        Me.CmPaper = New RalmeVio.ComboBox1Column()
        Me.BtSmAdd = New RalmeVio.BtSmAdd()
        Me.BtSmDelete = New RalmeVio.BtSmDelete()
        Me.BtSmEdit = New RalmeVio.BtSmEdit()
        Me.BtPrintCalPage = New RalmeVio.BtPrint()
        Me.CmSavedSettings = New RalmeVio.ComboBox1Column()
        Me.CmReport = New RalmeVio.ComboBox1Column()
        Me.ChDefPrinter = New RalmeVio.BsCheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(328, 263)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 18
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Default Printer:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 46)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Default Paper:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Report:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Saved Settings:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CmPrinter
        '
        Me.CmPrinter.AllowDrop = True
        Me.CmPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmPrinter.DropDownWidth = 150
        Me.CmPrinter.IntegralHeight = False
        Me.CmPrinter.Location = New System.Drawing.Point(91, 16)
        Me.CmPrinter.Name = "CmPrinter"
        Me.CmPrinter.Size = New System.Drawing.Size(155, 21)
        Me.CmPrinter.TabIndex = 3
        '
        'CmPaper
        '
        Me.CmPaper.AllowDrop = True
        Me.CmPaper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmPaper.DropDownWidth = 150
        Me.CmPaper.IntegralHeight = False
        Me.CmPaper.Location = New System.Drawing.Point(91, 46)
        Me.CmPaper.Name = "CmPaper"
        Me.CmPaper.Size = New System.Drawing.Size(155, 21)
        Me.CmPaper.TabIndex = 5
        '
        'BtSmAdd
        '
        Me.BtSmAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSmAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSmAdd.Enabled = False
        Me.BtSmAdd.Hint = ""
        Me.BtSmAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSmAdd.Location = New System.Drawing.Point(161, 76)
        Me.BtSmAdd.Name = "BtSmAdd"
        Me.BtSmAdd.Size = New System.Drawing.Size(65, 22)
        Me.BtSmAdd.TabIndex = 15
        Me.BtSmAdd.Text = "&Add"
        Me.BtSmAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSmDelete
        '
        Me.BtSmDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSmDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSmDelete.Enabled = False
        Me.BtSmDelete.Hint = ""
        Me.BtSmDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSmDelete.Location = New System.Drawing.Point(231, 76)
        Me.BtSmDelete.Name = "BtSmDelete"
        Me.BtSmDelete.Size = New System.Drawing.Size(65, 22)
        Me.BtSmDelete.TabIndex = 16
        Me.BtSmDelete.Text = "&Delete"
        Me.BtSmDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtSmEdit
        '
        Me.BtSmEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtSmEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtSmEdit.Enabled = False
        Me.BtSmEdit.Hint = ""
        Me.BtSmEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSmEdit.Location = New System.Drawing.Point(91, 76)
        Me.BtSmEdit.Name = "BtSmEdit"
        Me.BtSmEdit.Size = New System.Drawing.Size(65, 22)
        Me.BtSmEdit.TabIndex = 14
        Me.BtSmEdit.Text = "&Edit"
        Me.BtSmEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtPrintCalPage
        '
        Me.BtPrintCalPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtPrintCalPage.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtPrintCalPage.Hint = ""
        Me.BtPrintCalPage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrintCalPage.Location = New System.Drawing.Point(91, 104)
        Me.BtPrintCalPage.Name = "BtPrintCalPage"
        Me.BtPrintCalPage.Size = New System.Drawing.Size(205, 32)
        Me.BtPrintCalPage.TabIndex = 17
        Me.BtPrintCalPage.Text = "Print Calibrating Page"
        Me.BtPrintCalPage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmSavedSettings
        '
        Me.CmSavedSettings.AllowDrop = True
        Me.CmSavedSettings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmSavedSettings.DropDownWidth = 150
        Me.CmSavedSettings.IntegralHeight = False
        Me.CmSavedSettings.Location = New System.Drawing.Point(91, 46)
        Me.CmSavedSettings.Name = "CmSavedSettings"
        Me.CmSavedSettings.Size = New System.Drawing.Size(265, 21)
        Me.CmSavedSettings.TabIndex = 13
        '
        'CmReport
        '
        Me.CmReport.AllowDrop = True
        Me.CmReport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmReport.DropDownWidth = 150
        Me.CmReport.IntegralHeight = False
        Me.CmReport.Location = New System.Drawing.Point(91, 16)
        Me.CmReport.Name = "CmReport"
        Me.CmReport.Size = New System.Drawing.Size(265, 21)
        Me.CmReport.TabIndex = 11
        '
        'ChDefPrinter
        '
        Me.ChDefPrinter.AutoSize = True
        Me.ChDefPrinter.Checked = True
        Me.ChDefPrinter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChDefPrinter.Location = New System.Drawing.Point(271, 19)
        Me.ChDefPrinter.Name = "ChDefPrinter"
        Me.ChDefPrinter.Size = New System.Drawing.Size(93, 17)
        Me.ChDefPrinter.TabIndex = 19
        Me.ChDefPrinter.Text = "Default Printer"
        Me.ChDefPrinter.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CmPaper)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.ChDefPrinter)
        Me.GroupBox1.Controls.Add(Me.CmPrinter)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(405, 82)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Printer"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.CmReport)
        Me.GroupBox2.Controls.Add(Me.CmSavedSettings)
        Me.GroupBox2.Controls.Add(Me.BtSmAdd)
        Me.GroupBox2.Controls.Add(Me.BtPrintCalPage)
        Me.GroupBox2.Controls.Add(Me.BtSmDelete)
        Me.GroupBox2.Controls.Add(Me.BtSmEdit)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 100)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(405, 157)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Reports"
        '
        'FrReportsSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(430, 300)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.BtClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrReportsSetup"
        Me.Text = "FrReportsSetup"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtClose As bsBtClose
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmPrinter As RalmeVio.ComboBox1Column
    Friend WithEvents CmPaper As RalmeVio.ComboBox1Column
    Friend WithEvents BtSmAdd As RalmeVio.BtSmAdd
    Friend WithEvents BtSmDelete As RalmeVio.BtSmDelete
    Friend WithEvents BtSmEdit As RalmeVio.BtSmEdit
    Friend WithEvents BtPrintCalPage As RalmeVio.BtPrint
    Friend WithEvents CmSavedSettings As RalmeVio.ComboBox1Column
    Friend WithEvents CmReport As RalmeVio.ComboBox1Column
    Friend WithEvents ChDefPrinter As RalmeVio.BsCheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
End Class
