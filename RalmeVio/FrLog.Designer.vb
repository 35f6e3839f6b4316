<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrLog
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrLog))
        Me.BtClose = New RalmeVio.BtZentevel()
        Me.BtClear = New RalmeVio.BtZentevel()
        Me.LsLog = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'BtClose
        '
        Me.BtClose.Location = New System.Drawing.Point(335, 510)
        Me.BtClose.Name = "BtClose"
        Me.BtClose.Size = New System.Drawing.Size(75, 23)
        Me.BtClose.TabIndex = 91
        Me.BtClose.Text = "Close"
        Me.BtClose.UseVisualStyleBackColor = True
        '
        'BtClear
        '
        Me.BtClear.Location = New System.Drawing.Point(5, 510)
        Me.BtClear.Name = "BtClear"
        Me.BtClear.Size = New System.Drawing.Size(75, 23)
        Me.BtClear.TabIndex = 2
        Me.BtClear.Text = "Clear"
        Me.BtClear.UseVisualStyleBackColor = True
        '
        'LsLog
        '
        Me.LsLog.FormattingEnabled = True
        Me.LsLog.Location = New System.Drawing.Point(5, 5)
        Me.LsLog.Name = "LsLog"
        Me.LsLog.Size = New System.Drawing.Size(405, 498)
        Me.LsLog.TabIndex = 1
        '
        'FrLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(416, 539)
        Me.Controls.Add(Me.LsLog)
        Me.Controls.Add(Me.BtClear)
        Me.Controls.Add(Me.BtClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrLog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FrLog"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BtClose As BtZentevel
    Friend WithEvents BtClear As BtZentevel
    Friend WithEvents LsLog As System.Windows.Forms.ListBox
End Class
