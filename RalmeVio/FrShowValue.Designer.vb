<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrShowValue
    Inherits System.Windows.Forms.Form

    'форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrShowValue))
        Me.BtClose = New RalmeVio.BtZentevel()
        Me.ChHide = New System.Windows.Forms.CheckBox()
        Me.LbInfo = New System.Windows.Forms.Label()
        Me.TxValue = New RalmeVio.bsRichTextBoxDiag()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtClose.Location = New System.Drawing.Point(485, 140)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(75, 23)
        Me.BtClose.TabIndex = 92
        Me.BtClose.Text = "Close"
        Me.BtClose.UseVisualStyleBackColor = True
        '
        'ChHide
        '
        Me.ChHide.AutoSize = True
        Me.ChHide.Location = New System.Drawing.Point(5, 150)
        Me.ChHide.Name = "ChHide"
        Me.ChHide.Size = New System.Drawing.Size(48, 17)
        Me.ChHide.TabIndex = 91
        Me.ChHide.Text = "Hide"
        Me.ChHide.UseVisualStyleBackColor = True
        '
        'LbInfo
        '
        Me.LbInfo.AutoSize = True
        Me.LbInfo.Location = New System.Drawing.Point(5, 135)
        Me.LbInfo.Name = "LbInfo"
        Me.LbInfo.Size = New System.Drawing.Size(28, 13)
        Me.LbInfo.TabIndex = 0
        Me.LbInfo.Text = "Info:"
        '
        'TxValue
        '
        Me.TxValue.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TxValue.Location = New System.Drawing.Point(5, 5)
        Me.TxValue.Name = "TxValue"
        Me.TxValue.Size = New System.Drawing.Size(555, 25)
        Me.TxValue.TabIndex = 1
        Me.TxValue.Text = "sdfasfdgdsfWEfsdfszdgvzb"
        '
        'FrShowValue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.CancelButton = Me.BtClose
        Me.ClientSize = New System.Drawing.Size(566, 169)
        Me.Controls.Add(Me.TxValue)
        Me.Controls.Add(Me.LbInfo)
        Me.Controls.Add(Me.ChHide)
        Me.Controls.Add(Me.BtClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrShowValue"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BtClose As BtZentevel
    Friend WithEvents ChHide As System.Windows.Forms.CheckBox
    Friend WithEvents LbInfo As System.Windows.Forms.Label
    Friend WithEvents TxValue As RalmeVio.bsRichTextBoxDiag
End Class
