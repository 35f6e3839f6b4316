<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrReProcessGetDates
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents BtOk As bsBtOk
    Friend WithEvents BtCancel As bsBtCancel
    Friend WithEvents BsGroupBox1 As RalmeVio.BsGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxDateTo As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents TxDateFrom As RalmeVio.bsMask.bsDateTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ChSecondary As RalmeVio.BsCheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrReProcessGetDates))
        Me.BtOk = New RalmeVio.bsBtOk()
        Me.BtCancel = New RalmeVio.bsBtCancel()
        Me.BsGroupBox1 = New RalmeVio.BsGroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxDateFrom = New RalmeVio.bsMask.bsDateTextBox()
        Me.TxDateTo = New RalmeVio.bsMask.bsDateTextBox()
        Me.ChSecondary = New RalmeVio.BsCheckBox()
        Me.BsGroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtOk
        '
        Me.BtOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtOk.Location = New System.Drawing.Point(35, 110)
        Me.BtOk.Name = "BtOk"
        Me.BtOk.Size = New System.Drawing.Size(90, 25)
        Me.BtOk.TabIndex = 3
        Me.BtOk.Text = "&OK"
        '
        'BtCancel
        '
        Me.BtCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtCancel.Location = New System.Drawing.Point(130, 110)
        Me.BtCancel.Name = "BtCancel"
        Me.BtCancel.Size = New System.Drawing.Size(90, 25)
        Me.BtCancel.TabIndex = 4
        Me.BtCancel.Text = "&Cancel"
        '
        'BsGroupBox1
        '
        Me.BsGroupBox1.Controls.Add(Me.Label2)
        Me.BsGroupBox1.Controls.Add(Me.Label1)
        Me.BsGroupBox1.Controls.Add(Me.TxDateFrom)
        Me.BsGroupBox1.Controls.Add(Me.TxDateTo)
        Me.BsGroupBox1.Location = New System.Drawing.Point(5, 0)
        Me.BsGroupBox1.Name = "BsGroupBox1"
        Me.BsGroupBox1.Size = New System.Drawing.Size(215, 100)
        Me.BsGroupBox1.TabIndex = 2
        Me.BsGroupBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(40, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 20)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "To:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(40, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 20)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "From:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxDateFrom
        '
        Me.TxDateFrom.ExcludeMaskFromValue = False
        Me.TxDateFrom.Location = New System.Drawing.Point(90, 15)
        Me.TxDateFrom.Name = "TxDateFrom"
        Me.TxDateFrom.Size = New System.Drawing.Size(70, 20)
        Me.TxDateFrom.TabIndex = 1
        Me.TxDateFrom.Text = "01/01/2000"
        Me.TxDateFrom.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'TxDateTo
        '
        Me.TxDateTo.ExcludeMaskFromValue = False
        Me.TxDateTo.Location = New System.Drawing.Point(90, 45)
        Me.TxDateTo.Name = "TxDateTo"
        Me.TxDateTo.Size = New System.Drawing.Size(70, 20)
        Me.TxDateTo.TabIndex = 2
        Me.TxDateTo.Text = "01/01/2000"
        Me.TxDateTo.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'ChSecondary
        '
        Me.ChSecondary.Location = New System.Drawing.Point(40, 72)
        Me.ChSecondary.Name = "ChSecondary"
        Me.ChSecondary.Size = New System.Drawing.Size(150, 20)
        Me.ChSecondary.TabIndex = 5
        Me.ChSecondary.Text = "Bill Secondary Insurance"
        '
        'FrReProcessGetDates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BtCancel
        Me.ClientSize = New System.Drawing.Size(224, 140)
        Me.Controls.Add(Me.ChSecondary)
        Me.Controls.Add(Me.BsGroupBox1)
        Me.Controls.Add(Me.BtCancel)
        Me.Controls.Add(Me.BtOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrReProcessGetDates"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select dates for Reprocess"
        Me.BsGroupBox1.ResumeLayout(False)
        Me.BsGroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
