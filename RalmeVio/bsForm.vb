''' <summary>
''' Base form that sets size and minimum size in one layout pass. When Main.IsDev is set, F12 shows
''' the active form's name, position and size.
''' </summary>
Public Class bsForm

    ' НЕ УДАЛЯТЬ!!!
    Public Sub New()
        InitializeComponent()
    End Sub

    ' Обрабатывает нажатия клавиш (в частности, клавишу F12 для отладки)
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Returning True marks F12 as handled, so it is not passed on to the form's controls.
        If Main.IsDev AndAlso keyData = Keys.F12 Then
            Main.ms("Active form: " & Me.Name & Chr(13) & "Left: " & Me.Left.ToString & Chr(13) & "Top: " & Me.Top.ToString & Chr(13) & "Width: " & Me.Width.ToString & Chr(13) & "Height: " & Me.Height.ToString)
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Public Sub SetSize(ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal nWidthMin As Integer, ByVal nHeightMin As Integer)
        SuspendLayout()
        Width = nWidth
        Height = nHeight
        MinimumSize = New System.Drawing.Size(nWidthMin, nHeightMin)
        ResumeLayout()
    End Sub
End Class
