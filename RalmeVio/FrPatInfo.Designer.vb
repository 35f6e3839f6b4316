<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrPatInfo
    Inherits RalmeVio.bsFormRf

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrPatInfo))
        Me.BtClose = New RalmeVio.BtZentevel()
        Me.GrClaims = New System.Windows.Forms.DataGrid()
        Me.GrTransact = New System.Windows.Forms.DataGrid()
        Me.GrPaynAdj = New System.Windows.Forms.DataGrid()
        Me.LbClaims = New System.Windows.Forms.Label()
        Me.LbTransact = New System.Windows.Forms.Label()
        Me.LbPaynAdj = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GrPat1 = New System.Windows.Forms.DataGrid()
        Me.GrPat2 = New System.Windows.Forms.DataGrid()
        Me.LbId = New System.Windows.Forms.Label()
        Me.TxId = New System.Windows.Forms.TextBox()
        Me.SpBox1 = New spBox()
        Me.TxName = New System.Windows.Forms.TextBox()
        Me.TxPAN = New System.Windows.Forms.TextBox()
        Me.LbName = New System.Windows.Forms.Label()
        Me.LbPAN = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxBalance = New System.Windows.Forms.TextBox()
        CType(Me.GrClaims, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrTransact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrPaynAdj, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrPat1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GrPat2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Location = New System.Drawing.Point(840, 660)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(75, 23)
        Me.BtClose.TabIndex = 6
        Me.BtClose.Text = "&Close"
        '
        'GrClaims
        '
        Me.GrClaims.CaptionVisible = False
        Me.GrClaims.DataMember = ""
        Me.GrClaims.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.GrClaims.Location = New System.Drawing.Point(5, 125)
        Me.GrClaims.Name = "GrClaims"
        Me.GrClaims.Size = New System.Drawing.Size(910, 125)
        Me.GrClaims.TabIndex = 3
        '
        'GrTransact
        '
        Me.GrTransact.CaptionVisible = False
        Me.GrTransact.DataMember = ""
        Me.GrTransact.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.GrTransact.Location = New System.Drawing.Point(5, 270)
        Me.GrTransact.Name = "GrTransact"
        Me.GrTransact.Size = New System.Drawing.Size(910, 130)
        Me.GrTransact.TabIndex = 4
        '
        'GrPaynAdj
        '
        Me.GrPaynAdj.CaptionVisible = False
        Me.GrPaynAdj.DataMember = ""
        Me.GrPaynAdj.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.GrPaynAdj.Location = New System.Drawing.Point(5, 425)
        Me.GrPaynAdj.Name = "GrPaynAdj"
        Me.GrPaynAdj.Size = New System.Drawing.Size(910, 120)
        Me.GrPaynAdj.TabIndex = 5
        '
        'LbClaims
        '
        Me.LbClaims.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbClaims.Location = New System.Drawing.Point(5, 105)
        Me.LbClaims.Name = "LbClaims"
        Me.LbClaims.Size = New System.Drawing.Size(50, 15)
        Me.LbClaims.TabIndex = 6
        Me.LbClaims.Text = "Claims"
        Me.LbClaims.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbTransact
        '
        Me.LbTransact.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbTransact.Location = New System.Drawing.Point(5, 255)
        Me.LbTransact.Name = "LbTransact"
        Me.LbTransact.Size = New System.Drawing.Size(55, 15)
        Me.LbTransact.TabIndex = 7
        Me.LbTransact.Text = "Transact"
        Me.LbTransact.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbPaynAdj
        '
        Me.LbPaynAdj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbPaynAdj.Location = New System.Drawing.Point(5, 405)
        Me.LbPaynAdj.Name = "LbPaynAdj"
        Me.LbPaynAdj.Size = New System.Drawing.Size(55, 15)
        Me.LbPaynAdj.TabIndex = 8
        Me.LbPaynAdj.Text = "PaynAdj"
        Me.LbPaynAdj.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Patient"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GrPat1
        '
        Me.GrPat1.CaptionVisible = False
        Me.GrPat1.DataMember = ""
        Me.GrPat1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.GrPat1.Location = New System.Drawing.Point(315, 550)
        Me.GrPat1.Name = "GrPat1"
        Me.GrPat1.Size = New System.Drawing.Size(220, 30)
        Me.GrPat1.TabIndex = 12
        '
        'GrPat2
        '
        Me.GrPat2.CaptionVisible = False
        Me.GrPat2.DataMember = ""
        Me.GrPat2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.GrPat2.Location = New System.Drawing.Point(5, 550)
        Me.GrPat2.Name = "GrPat2"
        Me.GrPat2.Size = New System.Drawing.Size(305, 55)
        Me.GrPat2.TabIndex = 15
        '
        'LbId
        '
        Me.LbId.Location = New System.Drawing.Point(10, 20)
        Me.LbId.Name = "LbId"
        Me.LbId.Size = New System.Drawing.Size(40, 20)
        Me.LbId.TabIndex = 0
        Me.LbId.Text = "Id:"
        Me.LbId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxId
        '
        Me.TxId.Location = New System.Drawing.Point(55, 20)
        Me.TxId.Name = "TxId"
        Me.TxId.ReadOnly = True
        Me.TxId.Size = New System.Drawing.Size(75, 20)
        Me.TxId.TabIndex = 1
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 10)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(455, 90)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'TxName
        '
        Me.TxName.Location = New System.Drawing.Point(55, 45)
        Me.TxName.Name = "TxName"
        Me.TxName.ReadOnly = True
        Me.TxName.Size = New System.Drawing.Size(180, 20)
        Me.TxName.TabIndex = 2
        '
        'TxPAN
        '
        Me.TxPAN.Location = New System.Drawing.Point(55, 70)
        Me.TxPAN.Name = "TxPAN"
        Me.TxPAN.ReadOnly = True
        Me.TxPAN.Size = New System.Drawing.Size(75, 20)
        Me.TxPAN.TabIndex = 3
        '
        'LbName
        '
        Me.LbName.Location = New System.Drawing.Point(10, 45)
        Me.LbName.Name = "LbName"
        Me.LbName.Size = New System.Drawing.Size(40, 20)
        Me.LbName.TabIndex = 0
        Me.LbName.Text = "Name:"
        Me.LbName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbPAN
        '
        Me.LbPAN.Location = New System.Drawing.Point(10, 70)
        Me.LbPAN.Name = "LbPAN"
        Me.LbPAN.Size = New System.Drawing.Size(40, 20)
        Me.LbPAN.TabIndex = 0
        Me.LbPAN.Text = "PAN:"
        Me.LbPAN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(235, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 20)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Balance:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxBalance
        '
        Me.TxBalance.Location = New System.Drawing.Point(290, 15)
        Me.TxBalance.Name = "TxBalance"
        Me.TxBalance.ReadOnly = True
        Me.TxBalance.Size = New System.Drawing.Size(75, 20)
        Me.TxBalance.TabIndex = 17
        '
        'FrPatInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(922, 688)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxBalance)
        Me.Controls.Add(Me.LbPAN)
        Me.Controls.Add(Me.LbName)
        Me.Controls.Add(Me.TxPAN)
        Me.Controls.Add(Me.TxName)
        Me.Controls.Add(Me.TxId)
        Me.Controls.Add(Me.LbId)
        Me.Controls.Add(Me.GrPat2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GrPat1)
        Me.Controls.Add(Me.LbPaynAdj)
        Me.Controls.Add(Me.LbTransact)
        Me.Controls.Add(Me.LbClaims)
        Me.Controls.Add(Me.GrPaynAdj)
        Me.Controls.Add(Me.GrTransact)
        Me.Controls.Add(Me.GrClaims)
        Me.Controls.Add(Me.BtClose)
        Me.Controls.Add(Me.SpBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrPatInfo"
        Me.Text = "FrPatInfo"
        CType(Me.GrClaims, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrTransact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrPaynAdj, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrPat1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GrPat2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BtClose As RalmeVio.BtZentevel
    Friend WithEvents LbClaims As System.Windows.Forms.Label
    Friend WithEvents LbTransact As System.Windows.Forms.Label
    Friend WithEvents LbPaynAdj As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GrClaims As System.Windows.Forms.DataGrid
    Friend WithEvents GrPaynAdj As System.Windows.Forms.DataGrid
    Friend WithEvents GrPat1 As System.Windows.Forms.DataGrid
    Friend WithEvents GrPat2 As System.Windows.Forms.DataGrid
    Friend WithEvents LbId As System.Windows.Forms.Label
    Friend WithEvents TxId As System.Windows.Forms.TextBox
    Friend WithEvents SpBox1 As RalmeVio.spBox
    Friend WithEvents TxName As System.Windows.Forms.TextBox
    Friend WithEvents TxPAN As System.Windows.Forms.TextBox
    Friend WithEvents LbName As System.Windows.Forms.Label
    Friend WithEvents LbPAN As System.Windows.Forms.Label
    Friend WithEvents GrTransact As System.Windows.Forms.DataGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxBalance As System.Windows.Forms.TextBox
End Class
