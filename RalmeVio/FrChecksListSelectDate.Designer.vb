<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrChecksListSelectDate
    Inherits RalmeVio.bsFormOkCancel

    Friend WithEvents BsLabel1 As BsLabel
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents TxFrom As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxTo As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents BsGroupBox1 As BsGroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrChecksListSelectDate))
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox
        Me.TxTo = New RalmeVio.bsMask.bsDateTextBox
        Me.TxFrom = New RalmeVio.bsMask.bsDateTextBox
        Me.BsLabel2 = New RalmeVio.BsLabel
        Me.BsLabel1 = New RalmeVio.BsLabel
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(105, 151)
        Me.BtCancel.TabIndex = 2
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(10, 151)
        Me.BtOK.TabIndex = 1
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.TxTo)
        Me.BsGroupBox1.Controls.Add(Me.TxFrom)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(176, 133)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        '
        'TxTo
        '
        Me.TxTo.ExcludeMaskFromValue = False
        Me.TxTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxTo.IsGreenEmptyAlways = False
        Me.TxTo.IsMandatory = False
        Me.TxTo.Location = New System.Drawing.Point(70, 74)
        Me.TxTo.Name = "TxTo"
        Me.TxTo.Size = New System.Drawing.Size(100, 26)
        Me.TxTo.TabIndex = 1
        Me.TxTo.Text = "  /  /    "
        Me.TxTo.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'TxFrom
        '
        Me.TxFrom.ExcludeMaskFromValue = False
        Me.TxFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxFrom.IsGreenEmptyAlways = False
        Me.TxFrom.IsMandatory = False
        Me.TxFrom.Location = New System.Drawing.Point(70, 34)
        Me.TxFrom.Name = "TxFrom"
        Me.TxFrom.Size = New System.Drawing.Size(100, 26)
        Me.TxFrom.TabIndex = 0
        Me.TxFrom.Text = "  /  /    "
        Me.TxFrom.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel2.Location = New System.Drawing.Point(24, 77)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(35, 20)
        Me.BsLabel2.TabIndex = 1
        Me.BsLabel2.Text = "To :"
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel1.Location = New System.Drawing.Point(6, 37)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(58, 20)
        Me.BsLabel1.TabIndex = 0
        Me.BsLabel1.Text = "From : "
        '
        'FrChecksListSelectDate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(200, 179)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrChecksListSelectDate"
        Me.Text = "Select Dates Range"
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
