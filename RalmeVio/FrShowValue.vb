''' <summary>
''' Shows a string value in a read-only-style dialog with its length and line count, sizing the
''' window to fit the value. The constructor stores the string before InitializeComponent, then
''' FormNew picks the size and the single- or multi-line layout, and RePos lays out the controls on
''' every resize. IsLoaded stays false while FormNew sets up the checkbox, so that setup is not
''' written back to Main.IsDevShowMS.
''' </summary>
Public Class FrShowValue
    Private Str1 As String
    Private IsMultiLineValue As Boolean
    Private IsLoaded As Boolean

    Public Sub New(ByVal sStr1 As String)
        Str1 = sStr1
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        FormNew()
    End Sub

    Public Sub FormNew()
        MaximizeBox = False
        MinimizeBox = False
        MinimumSize = New Size(325, 105)

        Text = "ms: String, len: " & Str1.Length.ToString()
        TxValue.Text = Str1
        Dim i As Integer = GetLinesCount(Str1)
        If i > 0 Then
            LbInfo.Text = "Value: String, len: " & Str1.Length.ToString() & " Lines: " & i.ToString()
        Else
            LbInfo.Text = "Value: String, len: " & Str1.Length.ToString()
        End If
        ' A value counts as multi-line if it holds a line feed or exceeds 50 characters.
        If Str1.IndexOf(ControlChars.Lf) > -1 Or Str1.Length > 50 Then IsMultiLineValue = True

        If IsMultiLineValue Then
            Width = 528
            Height = 206
        Else

            ' About 10 pixels per character plus margin, e.g. 30 characters give 30*10+28 = 328.
            Dim iw As Integer = Str1.Length * 10 + 28
            If iw > 528 Then
                Width = 528
                Height = 206
            Else
                Width = iw
                Height = 105
            End If
        End If


        ChHide.Checked = Not Main.IsDevShowMS
        IsLoaded = True
        RePos()
    End Sub


    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        BtClose.Focus()
    End Sub

    Private Sub FrShowValue_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        RePos()
    End Sub

    ''' <summary>
    ''' Depends on IsMultiLineValue, so FormNew must set it first.
    ''' </summary>
    Private Sub RePos()
        TxValue.Width = (Me.Width - 20)
        If IsMultiLineValue Then
            TxValue.Height = (Me.Height - 78)
        Else
            TxValue.Height = 25
        End If
        BtClose.Left = Me.Width - 85
        BtClose.Top = Me.Height - 60
        ChHide.Top = Me.Height - 55
        LbInfo.Top = Me.Height - 70
    End Sub

    Private Sub ChHide_CheckedChanged(sender As Object, e As EventArgs) Handles ChHide.CheckedChanged
        ' Ignores the change made by FormNew itself.
        If Not IsLoaded Then Exit Sub
        Main.IsDevShowMS = Not ChHide.Checked
    End Sub

End Class
