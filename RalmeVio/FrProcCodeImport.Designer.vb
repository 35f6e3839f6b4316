Partial Class FrProcCodeImport
    Inherits RalmeVio.bsFormCloseOnly

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TxFilePath As RalmeVio.bsTextbox
    Friend WithEvents BtBrowse As RalmeVio.BtZentevel
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents LbStatus As System.Windows.Forms.Label
    Friend WithEvents BtStartImport As RalmeVio.bsBtImport
    Friend WithEvents BtStopImport As RalmeVio.bsBtStopImport
    Friend WithEvents LbDataType As System.Windows.Forms.Label
    Friend WithEvents cmImportDataTypes As spCmbImportDataTypes
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrProcCodeImport))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SpBox1 = New RalmeVio.spBox()
        Me.TxFilePath = New RalmeVio.bsTextbox()
        Me.BtBrowse = New RalmeVio.BtZentevel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.LbStatus = New System.Windows.Forms.Label()
        Me.BtStartImport = New RalmeVio.bsBtImport()
        Me.BtStopImport = New RalmeVio.bsBtStopImport()
        Me.LbDataType = New System.Windows.Forms.Label()
        Me.cmImportDataTypes = New spCmbImportDataTypes()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.Location = New System.Drawing.Point(421, 122)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(51, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "File :"
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(12, 12)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(493, 103)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'TxFilePath
        '
        Me.TxFilePath.IsGreenEmptyAlways = False
        Me.TxFilePath.IsMandatory = False
        Me.TxFilePath.Location = New System.Drawing.Point(86, 51)
        Me.TxFilePath.Name = "TxFilePath"
        Me.TxFilePath.Size = New System.Drawing.Size(377, 20)
        Me.TxFilePath.TabIndex = 11
        '
        'BtBrowse
        '
        Me.BtBrowse.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtBrowse.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtBrowse.Hint = ""
        Me.BtBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtBrowse.Location = New System.Drawing.Point(469, 51)
        Me.BtBrowse.Name = "BtBrowse"
        Me.BtBrowse.Size = New System.Drawing.Size(22, 20)
        Me.BtBrowse.TabIndex = 12
        Me.BtBrowse.Text = "..."
        Me.BtBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(86, 77)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(159, 20)
        Me.ProgressBar1.TabIndex = 13
        '
        'LbStatus
        '
        Me.LbStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LbStatus.Location = New System.Drawing.Point(251, 77)
        Me.LbStatus.Name = "LbStatus"
        Me.LbStatus.Size = New System.Drawing.Size(212, 20)
        Me.LbStatus.TabIndex = 14
        Me.LbStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtStartImport
        '
        Me.BtStartImport.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtStartImport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtStartImport.Hint = ""
        Me.BtStartImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtStartImport.Location = New System.Drawing.Point(146, 121)
        Me.BtStartImport.Name = "BtStartImport"
        Me.BtStartImport.Size = New System.Drawing.Size(114, 25)
        Me.BtStartImport.TabIndex = 15
        Me.BtStartImport.Text = "Start Import"
        Me.BtStartImport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtStopImport
        '
        Me.BtStopImport.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.BtStopImport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.BtStopImport.Hint = ""
        Me.BtStopImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtStopImport.Location = New System.Drawing.Point(266, 121)
        Me.BtStopImport.Name = "BtStopImport"
        Me.BtStopImport.Size = New System.Drawing.Size(114, 25)
        Me.BtStopImport.TabIndex = 16
        Me.BtStopImport.Text = "Stop Import"
        Me.BtStopImport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbDataType
        '
        Me.LbDataType.AutoSize = True
        Me.LbDataType.Location = New System.Drawing.Point(17, 30)
        Me.LbDataType.Name = "LbDataType"
        Me.LbDataType.Size = New System.Drawing.Size(63, 13)
        Me.LbDataType.TabIndex = 17
        Me.LbDataType.Text = "Data Type :"
        '
        'cmImportDataTypes
        '
        Me.cmImportDataTypes.AllowAddItem = False
        Me.cmImportDataTypes.AllowAllProviders = False
        Me.cmImportDataTypes.AllowDrop = True
        Me.cmImportDataTypes.AllowEditItem = False
        Me.cmImportDataTypes.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmImportDataTypes.FormattingEnabled = True
        Me.cmImportDataTypes.IntegralHeight = False
        Me.cmImportDataTypes.IsGreenEmptyAlways = False
        Me.cmImportDataTypes.IsMandatory = False
        Me.cmImportDataTypes.Location = New System.Drawing.Point(86, 27)
        Me.cmImportDataTypes.Name = "cmImportDataTypes"
        Me.cmImportDataTypes.Size = New System.Drawing.Size(161, 21)
        Me.cmImportDataTypes.TabIndex = 19
        '
        'FrProcCodeImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(516, 150)
        Me.Controls.Add(Me.cmImportDataTypes)
        Me.Controls.Add(Me.LbDataType)
        Me.Controls.Add(Me.BtStopImport)
        Me.Controls.Add(Me.BtStartImport)
        Me.Controls.Add(Me.LbStatus)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.BtBrowse)
        Me.Controls.Add(Me.TxFilePath)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SpBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrProcCodeImport"
        Me.Controls.SetChildIndex(Me.BtClose, 0)
        Me.Controls.SetChildIndex(Me.SpBox1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.TxFilePath, 0)
        Me.Controls.SetChildIndex(Me.BtBrowse, 0)
        Me.Controls.SetChildIndex(Me.ProgressBar1, 0)
        Me.Controls.SetChildIndex(Me.LbStatus, 0)
        Me.Controls.SetChildIndex(Me.BtStartImport, 0)
        Me.Controls.SetChildIndex(Me.BtStopImport, 0)
        Me.Controls.SetChildIndex(Me.LbDataType, 0)
        Me.Controls.SetChildIndex(Me.cmImportDataTypes, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
