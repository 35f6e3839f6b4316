''' <summary>
'''To either print or view on screen 1500 Claim Form
''' </summary>
''' <remarks></remarks>
Partial Class FrRpt1500
    Inherits RalmeVio.bsFormRf

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChPrintDataInRed As System.Windows.Forms.CheckBox
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents BtSmAdd As RalmeVio.BtSmAdd
    Friend WithEvents BtSmDelete As RalmeVio.BtSmDelete
    Friend WithEvents BtSmEdit As RalmeVio.BtSmEdit
    Friend WithEvents BtPreview As RalmeVio.BtPreview
    Friend WithEvents BtPrint As RalmeVio.BtPrint
    Friend WithEvents ChPrintLayoutOriginal As System.Windows.Forms.CheckBox
    Friend WithEvents ChPrintLayout As System.Windows.Forms.CheckBox
    Friend WithEvents ChPrintFields As System.Windows.Forms.CheckBox
    Friend WithEvents SpBox2 As RalmeVio.spBox
    Friend WithEvents BsLabel1 As RalmeVio.BsLabel
    Friend WithEvents CmSavedSettings As RalmeVio.ComboBox1Column

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRpt1500))
        Me.BtClose = New RalmeVio.bsBtClose
        Me.SpBox1 = New RalmeVio.spBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ChPrintLayoutOriginal = New System.Windows.Forms.CheckBox
        Me.ChPrintDataInRed = New System.Windows.Forms.CheckBox
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.BtSmAdd = New RalmeVio.BtSmAdd
        Me.BtSmDelete = New RalmeVio.BtSmDelete
        Me.BtSmEdit = New RalmeVio.BtSmEdit
        Me.BtPreview = New RalmeVio.BtPreview
        Me.BtPrint = New RalmeVio.BtPrint
        Me.ChPrintLayout = New System.Windows.Forms.CheckBox
        Me.ChPrintFields = New System.Windows.Forms.CheckBox
        Me.SpBox2 = New RalmeVio.spBox
        Me.BsLabel1 = New RalmeVio.BsLabel
        Me.CmSavedSettings = New RalmeVio.ComboBox1Column
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(395, 145)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 12
        Me.BtClose.Text = "&Close"
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 10)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(480, 130)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = " Settings "
        '
        'ChPrintLayoutOriginal
        '
        Me.ChPrintLayoutOriginal.Location = New System.Drawing.Point(305, 75)
        Me.ChPrintLayoutOriginal.Name = "ChPrintLayoutOriginal"
        Me.ChPrintLayoutOriginal.Size = New System.Drawing.Size(155, 20)
        Me.ChPrintLayoutOriginal.TabIndex = 8
        Me.ChPrintLayoutOriginal.Text = "Print Background Original"
        '
        'ChPrintDataInRed
        '
        Me.ChPrintDataInRed.Location = New System.Drawing.Point(305, 35)
        Me.ChPrintDataInRed.Name = "ChPrintDataInRed"
        Me.ChPrintDataInRed.Size = New System.Drawing.Size(115, 20)
        Me.ChPrintDataInRed.TabIndex = 6
        Me.ChPrintDataInRed.Text = "Print Data in Red"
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
        'BtSmAdd
        '
        Me.BtSmAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSmAdd.Location = New System.Drawing.Point(85, 55)
        Me.BtSmAdd.Name = "BtSmAdd"
        Me.BtSmAdd.Size = New System.Drawing.Size(65, 22)
        Me.BtSmAdd.TabIndex = 3
        Me.BtSmAdd.Text = "&Add"
        '
        'BtSmDelete
        '
        Me.BtSmDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSmDelete.Location = New System.Drawing.Point(155, 55)
        Me.BtSmDelete.Name = "BtSmDelete"
        Me.BtSmDelete.Size = New System.Drawing.Size(65, 22)
        Me.BtSmDelete.TabIndex = 4
        Me.BtSmDelete.Text = "&Delete"
        '
        'BtSmEdit
        '
        Me.BtSmEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtSmEdit.Location = New System.Drawing.Point(15, 55)
        Me.BtSmEdit.Name = "BtSmEdit"
        Me.BtSmEdit.Size = New System.Drawing.Size(65, 22)
        Me.BtSmEdit.TabIndex = 2
        Me.BtSmEdit.Text = "&Edit"
        '
        'BtPreview
        '
        Me.BtPreview.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPreview.Location = New System.Drawing.Point(5, 145)
        Me.BtPreview.Name = "BtPreview"
        Me.BtPreview.Size = New System.Drawing.Size(90, 25)
        Me.BtPreview.TabIndex = 10
        Me.BtPreview.Text = "Pre&view"
        '
        'BtPrint
        '
        Me.BtPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtPrint.Location = New System.Drawing.Point(300, 145)
        Me.BtPrint.Name = "BtPrint"
        Me.BtPrint.Size = New System.Drawing.Size(90, 25)
        Me.BtPrint.TabIndex = 11
        Me.BtPrint.Text = "&Print"
        '
        'ChPrintLayout
        '
        Me.ChPrintLayout.Location = New System.Drawing.Point(305, 55)
        Me.ChPrintLayout.Name = "ChPrintLayout"
        Me.ChPrintLayout.Size = New System.Drawing.Size(135, 20)
        Me.ChPrintLayout.TabIndex = 7
        Me.ChPrintLayout.Text = "Print Background"
        '
        'ChPrintFields
        '
        Me.ChPrintFields.Location = New System.Drawing.Point(305, 95)
        Me.ChPrintFields.Name = "ChPrintFields"
        Me.ChPrintFields.Size = New System.Drawing.Size(115, 20)
        Me.ChPrintFields.TabIndex = 9
        Me.ChPrintFields.Text = "Print fields places"
        '
        'SpBox2
        '
        Me.SpBox2.Location = New System.Drawing.Point(290, 20)
        Me.SpBox2.Name = "SpBox2"
        Me.SpBox2.Size = New System.Drawing.Size(185, 110)
        Me.SpBox2.TabIndex = 13
        Me.SpBox2.TabStop = False
        '
        'BsLabel1
        '
        Me.BsLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.BsLabel1.Location = New System.Drawing.Point(300, 15)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(75, 15)
        Me.BsLabel1.TabIndex = 14
        Me.BsLabel1.Text = " Dev Options "
        '
        'CmSavedSettings
        '
        Me.CmSavedSettings.AllowDrop = True
        Me.CmSavedSettings.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmSavedSettings.DropDownWidth = 150
        Me.CmSavedSettings.IntegralHeight = False
        Me.CmSavedSettings.Location = New System.Drawing.Point(15, 25)
        Me.CmSavedSettings.Name = "CmSavedSettings"
        Me.CmSavedSettings.Size = New System.Drawing.Size(265, 21)
        Me.CmSavedSettings.TabIndex = 15
        '
        'FrRpt1500
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(489, 173)
        Me.Controls.Add(Me.CmSavedSettings)
        Me.Controls.Add(Me.BsLabel1)
        Me.Controls.Add(Me.ChPrintFields)
        Me.Controls.Add(Me.ChPrintLayout)
        Me.Controls.Add(Me.BtPrint)
        Me.Controls.Add(Me.BtPreview)
        Me.Controls.Add(Me.BtSmEdit)
        Me.Controls.Add(Me.BtSmDelete)
        Me.Controls.Add(Me.BtSmAdd)
        Me.Controls.Add(Me.ChPrintDataInRed)
        Me.Controls.Add(Me.ChPrintLayoutOriginal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SpBox2)
        Me.Controls.Add(Me.SpBox1)
        Me.Controls.Add(Me.BtClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrRpt1500Form"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
