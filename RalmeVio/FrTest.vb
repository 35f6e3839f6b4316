''' <summary>
''' The developers' [TEST] window (menu [TEST], toolbar Developer): what the running program is
''' connected to and who is logged in, for checking a build.
''' </summary>
Public Class FrTest
    Inherits RalmeVio.bsForm

    ''' <summary>
    ''' Created in InitializeComponent and filled once by the constructor.
    ''' </summary>
    Friend WithEvents TxInfo As System.Windows.Forms.TextBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' TxInfo exists only after InitializeComponent, so this must follow it. The text is built
        ' once, so it shows the values from when the window opened.
        TxInfo.Text = String.Join(vbCrLf, New String() {
            "Program: " & Main.C_MED & " " & Main.pcFullVersion,
            "Folder: " & Main.ExePath,
            "Server: " & Main.DbServer & ":" & Main.DbPort,
            "Database: " & Main.DbName,
            "User: " & Main.CurrentUserFirstName & " " & Main.CurrentUserLastName & " (Id " & Main.IdUser.ToString & ")",
            "Demo mode: " & Main.IsDemoMode.ToString,
            "Developer: " & Main.IsDev.ToString})
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TxInfo = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'TxInfo
        '
        Me.TxInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TxInfo.Multiline = True
        Me.TxInfo.Name = "TxInfo"
        Me.TxInfo.ReadOnly = True
        Me.TxInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxInfo.TabIndex = 0
        '
        'FrTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(420, 180)
        Me.Controls.Add(Me.TxInfo)
        Me.Name = "FrTest"
        Me.Text = "[TEST]"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
