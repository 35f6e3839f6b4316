<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class bsBtCreditCard
    Inherits BtZentevel

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        If (container IsNot Nothing) Then
            container.Add(Me)
        End If
    End Sub

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(bsBtCreditCard))
        Me.BtCreditCard = New System.Windows.Forms.Button()
        '
        'BtCreditCard
        '
        Me.BtCreditCard.BackgroundImage = CType(resources.GetObject("BtCreditCard.BackgroundImage"), System.Drawing.Image)
        Me.BtCreditCard.Location = New System.Drawing.Point(0, 0)
        Me.BtCreditCard.Name = "BtCreditCard"
        Me.BtCreditCard.Size = New System.Drawing.Size(90, 25)
        Me.BtCreditCard.TabIndex = 0
        Me.BtCreditCard.Text = "Credit Card"
        Me.BtCreditCard.UseVisualStyleBackColor = True

    End Sub

    Friend WithEvents BtCreditCard As System.Windows.Forms.Button

End Class
