<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrAddPayType
    Inherits bsFormOkCancel

    'Форма переопределяет dispose для очистки списка компонентов.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SpBox1 As spBox
    Friend WithEvents TxType As bsTextbox
    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrAddPayType))
        Me.SpBox1 = New RalmeVio.spBox
        Me.TxType = New RalmeVio.bsTextbox
        Me.SuspendLayout()
        '
        'BtCancel
        '
        Me.BtCancel.Location = New System.Drawing.Point(219, 52)
        Me.BtCancel.TabIndex = 3
        '
        'BtOK
        '
        Me.BtOK.Location = New System.Drawing.Point(124, 52)
        Me.BtOK.TabIndex = 2
        '
        'SpBox1
        '
        Me.SpBox1.Location = New System.Drawing.Point(5, 5)
        Me.SpBox1.Name = "SpBox1"
        Me.SpBox1.Size = New System.Drawing.Size(305, 40)
        Me.SpBox1.TabIndex = 0
        Me.SpBox1.TabStop = False
        '
        'TxType
        '
        Me.TxType.IsGreenEmptyAlways = False
        Me.TxType.IsMandatory = False
        Me.TxType.Location = New System.Drawing.Point(15, 15)
        Me.TxType.Name = "TxType"
        Me.TxType.Size = New System.Drawing.Size(285, 20)
        Me.TxType.TabIndex = 1
        '
        'FrAddPayType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 80)
        Me.Controls.Add(Me.TxType)
        Me.Controls.Add(Me.SpBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "FrAddPayType"
        Me.Text = "Add Transaction Type"
        Me.Controls.SetChildIndex(Me.SpBox1, 0)
        Me.Controls.SetChildIndex(Me.TxType, 0)
        Me.Controls.SetChildIndex(Me.BtCancel, 0)
        Me.Controls.SetChildIndex(Me.BtOK, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
