<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CtlPaynAdjServiceLine
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TxAmount = New RalmeVio.bsMask.bsDecimalTextBox
        Me.LbBalance = New RalmeVio.BsLabel
        Me.LbCharge = New RalmeVio.BsLabel
        Me.LbProcedure = New RalmeVio.BsLabel
        Me.LbDoS = New RalmeVio.BsLabel
        Me.SuspendLayout()
        '
        'TxAmount
        '
        Me.TxAmount.ExcludeMaskFromValue = False
        Me.TxAmount.InputMask = "######0.00"
        Me.TxAmount.Location = New System.Drawing.Point(403, 3)
        Me.TxAmount.Name = "TxAmount"
        Me.TxAmount.Size = New System.Drawing.Size(86, 20)
        Me.TxAmount.TabIndex = 31
        Me.TxAmount.Text = "      0.00"
        Me.TxAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxAmount.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'LbBalance
        '
        Me.LbBalance.BackColor = System.Drawing.SystemColors.Window
        Me.LbBalance.Location = New System.Drawing.Point(301, 3)
        Me.LbBalance.Name = "LbBalance"
        Me.LbBalance.Size = New System.Drawing.Size(96, 20)
        Me.LbBalance.TabIndex = 3
        Me.LbBalance.Text = "BsLabel1"
        Me.LbBalance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbCharge
        '
        Me.LbCharge.BackColor = System.Drawing.SystemColors.Window
        Me.LbCharge.Location = New System.Drawing.Point(199, 3)
        Me.LbCharge.Name = "LbCharge"
        Me.LbCharge.Size = New System.Drawing.Size(88, 20)
        Me.LbCharge.TabIndex = 2
        Me.LbCharge.Text = "BsLabel1"
        Me.LbCharge.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbProcedure
        '
        Me.LbProcedure.BackColor = System.Drawing.SystemColors.Window
        Me.LbProcedure.Location = New System.Drawing.Point(93, 3)
        Me.LbProcedure.Name = "LbProcedure"
        Me.LbProcedure.Size = New System.Drawing.Size(100, 20)
        Me.LbProcedure.TabIndex = 1
        Me.LbProcedure.Text = "BsLabel1"
        Me.LbProcedure.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbDoS
        '
        Me.LbDoS.BackColor = System.Drawing.SystemColors.Window
        Me.LbDoS.Location = New System.Drawing.Point(1, 3)
        Me.LbDoS.Name = "LbDoS"
        Me.LbDoS.Size = New System.Drawing.Size(86, 20)
        Me.LbDoS.TabIndex = 0
        Me.LbDoS.Text = "BsLabel1"
        Me.LbDoS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CtlPaynAdjServiceLine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.TxAmount)
        Me.Controls.Add(Me.LbBalance)
        Me.Controls.Add(Me.LbCharge)
        Me.Controls.Add(Me.LbProcedure)
        Me.Controls.Add(Me.LbDoS)
        Me.Margin = New System.Windows.Forms.Padding(1)
        Me.Name = "CtlPaynAdjServiceLine"
        Me.Size = New System.Drawing.Size(492, 26)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LbDoS As BsLabel
    Friend WithEvents LbProcedure As BsLabel
    Friend WithEvents LbCharge As BsLabel
    Friend WithEvents LbBalance As BsLabel
    Friend WithEvents TxAmount As RalmeVio.bsMask.bsDecimalTextBox
End Class
