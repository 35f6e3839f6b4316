<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrBrowse
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents BtClose As RalmeVio.BtZentevel
    Friend WithEvents Grid1 As System.Windows.Forms.DataGrid
    Friend WithEvents Grid2 As System.Windows.Forms.DataGrid
    Friend WithEvents TxInfo As System.Windows.Forms.RichTextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrBrowse))
        Me.BtClose = New RalmeVio.BtZentevel()
        Me.Grid1 = New System.Windows.Forms.DataGrid()
        Me.Grid2 = New System.Windows.Forms.DataGrid()
        Me.TxInfo = New System.Windows.Forms.RichTextBox()
        Me.BtCloseAll = New RalmeVio.BtZentevel()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Location = New System.Drawing.Point(680, 605)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(75, 23)
        Me.BtClose.TabIndex = 4
        Me.BtClose.Text = "&Close"
        '
        'Grid1
        '
        Me.Grid1.DataMember = ""
        Me.Grid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid1.Location = New System.Drawing.Point(5, 5)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.Size = New System.Drawing.Size(380, 375)
        Me.Grid1.TabIndex = 5
        '
        'Grid2
        '
        Me.Grid2.DataMember = ""
        Me.Grid2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Grid2.Location = New System.Drawing.Point(390, 5)
        Me.Grid2.Name = "Grid2"
        Me.Grid2.Size = New System.Drawing.Size(375, 375)
        Me.Grid2.TabIndex = 6
        '
        'TxInfo
        '
        Me.TxInfo.BackColor = System.Drawing.SystemColors.Control
        Me.TxInfo.Location = New System.Drawing.Point(5, 385)
        Me.TxInfo.Name = "TxInfo"
        Me.TxInfo.Size = New System.Drawing.Size(380, 140)
        Me.TxInfo.TabIndex = 7
        Me.TxInfo.Text = "No Info"
        '
        'BtCloseAll
        '
        Me.BtCloseAll.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCloseAll.Location = New System.Drawing.Point(680, 580)
        Me.BtCloseAll.Name = "BtCloseAll"
        Me.BtCloseAll.Size = New System.Drawing.Size(75, 23)
        Me.BtCloseAll.TabIndex = 8
        Me.BtCloseAll.Text = "Close All"
        '
        'FrBrowse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(767, 638)
        Me.Controls.Add(Me.BtCloseAll)
        Me.Controls.Add(Me.TxInfo)
        Me.Controls.Add(Me.Grid2)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.BtClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrBrowse"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrBrowse"
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
