<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrRptProcedureCharges
    Inherits RalmeVio.bsFormOkCancel

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxFrom As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxTo As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents CmProviders As RalmeVio.spCmbProvider
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ChAllProcCodes As RalmeVio.BsCheckBox
    Friend WithEvents Grid1 As RalmeVio.bsDataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle3 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents RbDoS As System.Windows.Forms.RadioButton
    Friend WithEvents RbFileDate As System.Windows.Forms.RadioButton
    Friend WithEvents DataGridTableStyle4 As System.Windows.Forms.DataGridTableStyle

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrRptProcedureCharges))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RbDoS = New System.Windows.Forms.RadioButton
        Me.RbFileDate = New System.Windows.Forms.RadioButton
        Me.Grid1 = New RalmeVio.bsDataGrid
        Me.DataGridTableStyle4 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.ChAllProcCodes = New RalmeVio.BsCheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CmProviders = New RalmeVio.spCmbProvider
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxTo = New RalmeVio.bsMask.bsDateTextBox
        Me.TxFrom = New RalmeVio.bsMask.bsDateTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(343, 440)
        Me.BtCancel.TabIndex = 2
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(248, 440)
        Me.BtOK.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RbDoS)
        Me.GroupBox1.Controls.Add(Me.RbFileDate)
        Me.GroupBox1.Controls.Add(Me.Grid1)
        Me.GroupBox1.Controls.Add(Me.ChAllProcCodes)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.CmProviders)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxTo)
        Me.GroupBox1.Controls.Add(Me.TxFrom)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(414, 422)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'RbDoS
        '
        Me.RbDoS.AutoSize = True
        Me.RbDoS.Location = New System.Drawing.Point(84, 49)
        Me.RbDoS.Name = "RbDoS"
        Me.RbDoS.Size = New System.Drawing.Size(99, 17)
        Me.RbDoS.TabIndex = 1
        Me.RbDoS.TabStop = True
        Me.RbDoS.Text = "Date of Service"
        Me.RbDoS.UseVisualStyleBackColor = True
        '
        'RbFileDate
        '
        Me.RbFileDate.AutoSize = True
        Me.RbFileDate.Location = New System.Drawing.Point(85, 19)
        Me.RbFileDate.Name = "RbFileDate"
        Me.RbFileDate.Size = New System.Drawing.Size(67, 17)
        Me.RbFileDate.TabIndex = 0
        Me.RbFileDate.TabStop = True
        Me.RbFileDate.Text = "File Date"
        Me.RbFileDate.UseVisualStyleBackColor = True
        '
        'Grid1
        '
        Me.Grid1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.Grid1.CaptionVisible = False
        Me.Grid1.DataMember = ""
        Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid1.Location = New System.Drawing.Point(84, 166)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.Size = New System.Drawing.Size(324, 250)
        Me.Grid1.TabIndex = 6
        Me.Grid1.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle4, Me.DataGridTableStyle3, Me.DataGridTableStyle2, Me.DataGridTableStyle1})
        Me.Grid1.TopRowIndex = -1
        '
        'DataGridTableStyle4
        '
        Me.DataGridTableStyle4.DataGrid = Me.Grid1
        Me.DataGridTableStyle4.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle4.RowHeadersVisible = False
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
        'ChAllProcCodes
        '
        Me.ChAllProcCodes.AutoSize = True
        Me.ChAllProcCodes.Location = New System.Drawing.Point(84, 143)
        Me.ChAllProcCodes.Name = "ChAllProcCodes"
        Me.ChAllProcCodes.Size = New System.Drawing.Size(122, 17)
        Me.ChAllProcCodes.TabIndex = 5
        Me.ChAllProcCodes.Text = "All Procedure Codes"
        Me.ChAllProcCodes.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Procedures :"
        '
        'CmProviders
        '
        Me.CmProviders.AllowAddItem = False
        Me.CmProviders.AllowAllProviders = True
        Me.CmProviders.AllowDrop = True
        Me.CmProviders.AllowEditItem = False
        Me.CmProviders.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.CmProviders.FormattingEnabled = True
        Me.CmProviders.IntegralHeight = False
        Me.CmProviders.IsGreenEmptyAlways = False
        Me.CmProviders.IsMandatory = False
        Me.CmProviders.Location = New System.Drawing.Point(84, 116)
        Me.CmProviders.Name = "CmProviders"
        Me.CmProviders.Size = New System.Drawing.Size(188, 21)
        Me.CmProviders.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(26, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Provider :"
        '
        'TxTo
        '
        Me.TxTo.ExcludeMaskFromValue = False
        Me.TxTo.IsGreenEmptyAlways = False
        Me.TxTo.IsMandatory = False
        Me.TxTo.Location = New System.Drawing.Point(204, 85)
        Me.TxTo.Name = "TxTo"
        Me.TxTo.Size = New System.Drawing.Size(69, 20)
        Me.TxTo.TabIndex = 3
        Me.TxTo.Text = "  /  /    "
        Me.TxTo.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'TxFrom
        '
        Me.TxFrom.ExcludeMaskFromValue = False
        Me.TxFrom.IsGreenEmptyAlways = False
        Me.TxFrom.IsMandatory = False
        Me.TxFrom.Location = New System.Drawing.Point(85, 85)
        Me.TxFrom.Name = "TxFrom"
        Me.TxFrom.Size = New System.Drawing.Size(69, 20)
        Me.TxFrom.TabIndex = 2
        Me.TxFrom.Text = "  /  /    "
        Me.TxFrom.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(172, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "To :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(43, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "From :"
        '
        'FrRptProcedureCharges
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(438, 468)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrRptProcedureCharges"
        Me.Text = "Procedure Charges Report"
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
