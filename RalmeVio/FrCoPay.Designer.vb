<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrCoPay
    Inherits RalmeVio.bsFormRf

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents BtEdit As RalmeVio.bsBtEdit
    Friend WithEvents DataGridTableStyle10 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BtReceipt As RalmeVio.bsBtReceipt
    Friend WithEvents BtCreditcard As RalmeVio.bsBtCreditCard
    Friend WithEvents BtView As RalmeVio.bsBtView
    Friend WithEvents DataGridTableStyle11 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents BtInUse As RalmeVio.bsBtInUse
    Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrCoPay))
        Me.BtAdd = New RalmeVio.bsBtAdd
        Me.BtDelete = New RalmeVio.bsBtDelete
        Me.Grid1 = New RalmeVio.bsDataGrid
        Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle10 = New System.Windows.Forms.DataGridTableStyle
        Me.SpBox1 = New RalmeVio.spBox
        Me.BtClose = New RalmeVio.bsBtClose
        Me.BtRefund = New RalmeVio.bsBtRefund
        Me.BtEdit = New RalmeVio.bsBtEdit
        Me.BtReceipt = New RalmeVio.bsBtReceipt
        Me.BtCreditcard = New RalmeVio.bsBtCreditCard(Me.components)
        Me.BtView = New RalmeVio.bsBtView
        Me.DataGridTableStyle11 = New System.Windows.Forms.DataGridTableStyle
        Me.BtInUse = New RalmeVio.bsBtInUse
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtAdd
        '
        Me.BtAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtAdd.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtAdd.Hint = ""
        Me.BtAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAdd.Location = New System.Drawing.Point(5, 300)
        Me.BtAdd.Name = "BtAdd"
        Me.BtAdd.Size = New System.Drawing.Size(90, 25)
        Me.BtAdd.TabIndex = 92
        Me.BtAdd.Text = "&Add"
        Me.BtAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtDelete
        '
        Me.BtDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtDelete.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtDelete.Hint = ""
        Me.BtDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtDelete.Location = New System.Drawing.Point(100, 300)
        Me.BtDelete.Name = "BtDelete"
        Me.BtDelete.Size = New System.Drawing.Size(90, 25)
        Me.BtDelete.TabIndex = 93
        Me.BtDelete.Text = "&Delete"
        Me.BtDelete.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Grid1
        '
        Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grid1.CaptionVisible = False
        Me.Grid1.DataMember = ""
        Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid1.Location = New System.Drawing.Point(10, 10)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.Size = New System.Drawing.Size(469, 272)
        Me.Grid1.TabIndex = 1
        Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle3, Me.DataGridTableStyle2, Me.DataGridTableStyle1, Me.DataGridTableStyle10})
        Me.Grid1.TopRowIndex = -1
        '
        'DataGridTableStyle3
        '
        Me.DataGridTableStyle3.DataGrid = Me.Grid1
        Me.DataGridTableStyle3.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle3.RowHeadersVisible = False
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.DataGrid = Me.Grid1
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.RowHeadersVisible = False
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.Grid1
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'DataGridTableStyle10
        '
        Me.DataGridTableStyle10.DataGrid = Me.Grid1
        Me.DataGridTableStyle10.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle10.RowHeadersVisible = False
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(483, 289)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'BtClose
        '
        Me.BtClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Hint = ""
        Me.BtClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtClose.Location = New System.Drawing.Point(389, 330)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(90, 25)
        Me.BtClose.TabIndex = 91
        Me.BtClose.Text = "&Close"
        Me.BtClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtRefund
        '
        Me.BtRefund.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtRefund.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtRefund.Hint = ""
        Me.BtRefund.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtRefund.Location = New System.Drawing.Point(100, 330)
        Me.BtRefund.Name = "BtRefund"
        Me.BtRefund.Size = New System.Drawing.Size(90, 25)
        Me.BtRefund.TabIndex = 96
        Me.BtRefund.Text = "&Refund"
        Me.BtRefund.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtEdit
        '
        Me.BtEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtEdit.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtEdit.Hint = ""
        Me.BtEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtEdit.Location = New System.Drawing.Point(196, 301)
        Me.BtEdit.Name = "BtEdit"
        Me.BtEdit.Size = New System.Drawing.Size(90, 25)
        Me.BtEdit.TabIndex = 97
        Me.BtEdit.Text = "&Edit"
        Me.BtEdit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtReceipt
        '
        Me.BtReceipt.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtReceipt.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtReceipt.Hint = ""
        Me.BtReceipt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtReceipt.Location = New System.Drawing.Point(196, 330)
        Me.BtReceipt.Name = "BtReceipt"
        Me.BtReceipt.Size = New System.Drawing.Size(90, 25)
        Me.BtReceipt.TabIndex = 94
        Me.BtReceipt.Text = "&Receipt"
        Me.BtReceipt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtCreditcard
        '
        Me.BtCreditcard.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtCreditcard.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtCreditcard.Hint = ""
        Me.BtCreditcard.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCreditcard.Location = New System.Drawing.Point(292, 330)
        Me.BtCreditcard.Name = "BtCreditcard"
        Me.BtCreditcard.Size = New System.Drawing.Size(90, 25)
        Me.BtCreditcard.TabIndex = 98
        Me.BtCreditcard.Text = "Crdit Card"
        Me.BtCreditcard.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtView
        '
        Me.BtView.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtView.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtView.Hint = ""
        Me.BtView.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtView.Location = New System.Drawing.Point(5, 330)
        Me.BtView.Name = "BtView"
        Me.BtView.Size = New System.Drawing.Size(90, 25)
        Me.BtView.TabIndex = 95
        Me.BtView.Text = "&View"
        Me.BtView.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DataGridTableStyle11
        '
        Me.DataGridTableStyle11.DataGrid = Nothing
        Me.DataGridTableStyle11.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle11.RowHeadersVisible = False
        '
        'BtInUse
        '
        Me.BtInUse.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtInUse.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtInUse.Hint = ""
        Me.BtInUse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtInUse.Location = New System.Drawing.Point(292, 301)
        Me.BtInUse.Name = "BtInUse"
        Me.BtInUse.Size = New System.Drawing.Size(90, 25)
        Me.BtInUse.TabIndex = 99
        Me.BtInUse.Text = "&In Use"
        Me.BtInUse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrCoPay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(489, 358)
        Me.Controls.Add(Me.BtInUse)
        Me.Controls.Add(Me.BtCreditcard)
        Me.Controls.Add(Me.BtEdit)
        Me.Controls.Add(Me.BtRefund)
        Me.Controls.Add(Me.BtView)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.BtReceipt)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.BtDelete)
        Me.Controls.Add(Me.BtAdd)
        Me.Controls.Add(Me.SpBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrCoPay"
        Me.Text = "FrCoPay"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BtClose As RalmeVio.bsBtClose
    Friend WithEvents BtRefund As RalmeVio.bsBtRefund
    Friend WithEvents BtAdd As RalmeVio.bsBtAdd
    Friend WithEvents BtDelete As RalmeVio.bsBtDelete
    Friend WithEvents Grid1 As RalmeVio.bsDataGrid
    Friend WithEvents SpBox1 As RalmeVio.spBox
End Class
