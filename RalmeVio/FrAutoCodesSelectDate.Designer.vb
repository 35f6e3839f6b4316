<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrAutoCodesSelectDate
    Inherits RalmeVio.bsFormOkCancel

    Friend WithEvents BsGroupBox1 As BsGroupBox
    Friend WithEvents TxFrom As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents BsLabel3 As BsLabel
    Friend WithEvents TxTo As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents BsLabel2 As BsLabel
    Friend WithEvents BsLabel1 As BsLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BsLabel1 = New RalmeVio.BsLabel
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox
        Me.BsLabel3 = New RalmeVio.BsLabel
        Me.TxTo = New RalmeVio.bsMask.bsDateTextBox
        Me.BsLabel2 = New RalmeVio.BsLabel
        Me.TxFrom = New RalmeVio.bsMask.bsDateTextBox
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(230, 109)
        Me.BtCancel.TabIndex = 1
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(135, 109)
        Me.BtOK.TabIndex = 0
        '
        'BsLabel1
        '
        Me.BsLabel1.AutoSize = True
        Me.BsLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel1.Location = New System.Drawing.Point(6, 16)
        Me.BsLabel1.Name = "BsLabel1"
        Me.BsLabel1.Size = New System.Drawing.Size(213, 20)
        Me.BsLabel1.TabIndex = 9
        Me.BsLabel1.Text = "Please enter date of service :"
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel3)
        Me.BsGroupBox1.Controls.Add(Me.TxTo)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel2)
        Me.BsGroupBox1.Controls.Add(Me.TxFrom)
        Me.BsGroupBox1.Controls.Add(Me.BsLabel1)
        Me.BsGroupBox1.Location = New System.Drawing.Point(12, 5)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(302, 98)
        Me.BsGroupBox1.TabIndex = 0
        Me.BsGroupBox1.TabStop = False
        '
        'BsLabel3
        '
        Me.BsLabel3.AutoSize = True
        Me.BsLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel3.Location = New System.Drawing.Point(164, 52)
        Me.BsLabel3.Name = "BsLabel3"
        Me.BsLabel3.Size = New System.Drawing.Size(27, 20)
        Me.BsLabel3.TabIndex = 12
        Me.BsLabel3.Text = "To"
        '
        'TxTo
        '
        Me.TxTo.ExcludeMaskFromValue = False
        Me.TxTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxTo.IsGreenEmptyAlways = False
        Me.TxTo.IsMandatory = False
        Me.TxTo.Location = New System.Drawing.Point(197, 49)
        Me.TxTo.Name = "TxTo"
        Me.TxTo.Size = New System.Drawing.Size(97, 26)
        Me.TxTo.TabIndex = 1
        Me.TxTo.Text = "  /  /    "
        Me.TxTo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxTo.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'BsLabel2
        '
        Me.BsLabel2.AutoSize = True
        Me.BsLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BsLabel2.Location = New System.Drawing.Point(6, 52)
        Me.BsLabel2.Name = "BsLabel2"
        Me.BsLabel2.Size = New System.Drawing.Size(46, 20)
        Me.BsLabel2.TabIndex = 10
        Me.BsLabel2.Text = "From"
        '
        'TxFrom
        '
        Me.TxFrom.ExcludeMaskFromValue = False
        Me.TxFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxFrom.IsGreenEmptyAlways = False
        Me.TxFrom.IsMandatory = False
        Me.TxFrom.Location = New System.Drawing.Point(61, 49)
        Me.TxFrom.Name = "TxFrom"
        Me.TxFrom.Size = New System.Drawing.Size(97, 26)
        Me.TxFrom.TabIndex = 0
        Me.TxFrom.Text = "  /  /    "
        Me.TxFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxFrom.Value = New Date(1899, 12, 30, 0, 0, 0, 0)
        '
        'FrAutoCodesSelectDate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(325, 137)
        Me.ControlBox = False
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Name = "FrAutoCodesSelectDate"
        Me.TopMost = True
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.Controls.SetChildIndex(Me.BsGroupBox1, 0)
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
