''' <summary>
''' Draws a bordered box whose background is filled with BackColor and whose edge is a two-tone
''' etched frame, redrawn on Paint and again on Resize through a temporary Graphics that is disposed
''' afterwards. The dark lines trace a rectangle inset by two pixels at the right and bottom. The
''' light lines sit one pixel inside at the top and left and on the outermost bottom and right
''' edges. When Main.IsDesign is set, fixed dark and light gray pens are used; otherwise the pens
''' come from Main.PN. Each draw disposes its own brush.
''' </summary>
Public Class zspBox

    Public Sub New()
        Name = "Zbx"
        AddHandler Paint, New PaintEventHandler(AddressOf OnPaint)
        AddHandler Resize, AddressOf OnResize
    End Sub

    Private Sub OnPaint(sender As Object, e As PaintEventArgs)
        _Draw(e.Graphics)
    End Sub

    Private Sub OnResize(sender As Object, evv As EventArgs)
        Dim g As Graphics = CreateGraphics()
        _Draw(g)
        g.Dispose() : g = Nothing
    End Sub

    Private Sub _Draw(ByVal e As Graphics)
        Dim g As New SolidBrush(BackColor)
        e.FillRectangle(g, 0, 0, Width - 1, Height - 1)

        If Main.IsDesign Then
            e.DrawLine(Pens.DarkGray, 0, 0, 0, Height - 2)
            e.DrawLine(Pens.DarkGray, 0, 0, Width - 2, 0)
            e.DrawLine(Pens.DarkGray, 0, Height - 2, Width - 2, Height - 2)
            e.DrawLine(Pens.DarkGray, Width - 2, 0, Width - 2, Height - 2)
            e.DrawLine(Pens.LightGray, 1, 1, 1, Height - 3)
            e.DrawLine(Pens.LightGray, 1, 1, Width - 3, 1)
            e.DrawLine(Pens.LightGray, 0, Height - 1, Width - 1, Height - 1)
            e.DrawLine(Pens.LightGray, Width - 1, 0, Width - 1, Height - 1)
        Else
            e.DrawLine(Main.PN.PnControlDark, 0, 0, 0, Height - 2)
            e.DrawLine(Main.PN.PnControlDark, 0, 0, Width - 2, 0)
            e.DrawLine(Main.PN.PnControlDark, 0, Height - 2, Width - 2, Height - 2)
            e.DrawLine(Main.PN.PnControlDark, Width - 2, 0, Width - 2, Height - 2)
            e.DrawLine(Main.PN.PnControlLightLight, 1, 1, 1, Height - 3)
            e.DrawLine(Main.PN.PnControlLightLight, 1, 1, Width - 3, 1)
            e.DrawLine(Main.PN.PnControlLightLight, 0, Height - 1, Width - 1, Height - 1)
            e.DrawLine(Main.PN.PnControlLightLight, Width - 1, 0, Width - 1, Height - 1)
        End If
        g.Dispose() : g = Nothing
    End Sub
End Class
