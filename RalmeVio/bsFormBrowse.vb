''' <summary>
''' Browse form built on bsFormRf, with a grid above a row of Edit, Add, Delete and Close buttons.
''' RePos lays these out on load and on every resize, so their positions depend only on the client
''' size.
''' </summary>
Public Class bsFormBrowse
    Inherits bsFormRf

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub bsFormBrowse_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If Main.IsNotDesign Then
            PcUgol.Image = Main.IC.Ugol
            Left += Main.GetRandPos()
            Top += Main.GetRandPos()
        End If
        RePos()
    End Sub

    Private Sub bsFormBrowse_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        RePos()
    End Sub

    Private Sub BsBtClose1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtClose.Click
        Close()
    End Sub

    Public Overrides Sub RePos()
        SuspendLayout()
        ' Buttons sit 3 pixels above the bottom edge: with a client height of 400 and a button
        ' height of 23, y is 374.
        Dim y As Integer = ClientSize.Height - BtClose.Height - 3
        Dim x As Integer = 5
        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        BtEdit.Left = 5
        BtEdit.Top = y

        x += BtEdit.Width + 5
        BtAdd.Left = x
        BtAdd.Top = y

        x += BtAdd.Width + 5
        BtDelete.Left = x
        BtDelete.Top = y

        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = y

        BxGrid.Left = 5
        BxGrid.Top = 5
        BxGrid.Width = ClientSize.Width - 10
        ' Leaves room for the button row: with a client height of 400 the grid spans from 5 to
        ' 371, 3 pixels above the buttons.
        BxGrid.Height = ClientSize.Height - BtClose.Height - 11

        ResumeLayout(False)
    End Sub
End Class
